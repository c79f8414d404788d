Option Strict On
Option Explicit On 

Imports System.Runtime.InteropServices

Friend Class frmMain
	Inherits System.Windows.Forms.Form
	
	#Region "Windows Form Designer generated code "
	Public Sub New()
        MyBase.New()
        ' While DefInstance is building a form, that new form becomes the default. Otherwise only
        ' the first instance of the start-up form type takes that role.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                ' EntryPoint is Nothing when the assembly has no entry point. The empty Catch then
                ' leaves no default instance set.
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
#End Region

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As frmMain
	Private Shared m_InitializingDefInstance As Boolean

	Public Shared Property DefInstance() As frmMain
		Get
			' A disposed default form is replaced by a new one the next time DefInstance is read.
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New frmMain()
				m_InitializingDefInstance = False
			End If
			Return m_vb6FormDefInstance
		End Get
		Set(ByVal Value As frmMain)
			m_vb6FormDefInstance = Value
		End Set
	End Property

	<System.STAThread()> Public Shared Sub Main()
		System.Windows.Forms.Application.Run(New frmMain())
	End Sub
#End Region
	
	Private Delegate Sub ReadInputReportDelegate(ByVal readHandle As Integer, ByVal hidHandle As Integer, ByVal writeHandle As Integer, ByRef myDeviceDetected As Boolean, ByRef readBuffer() As Byte, ByRef success As Boolean)
	
	' *********************************************************************************
	' Variables with module-level scope.
	' These hold information to be shared among the modules in my project.
	' *********************************************************************************
	Private DeviceNotificationHandle As IntPtr
	''' <summary>
	''' Set to True when the read handle can't be opened.
	''' </summary>
	Private ExclusiveAccess As Boolean
	''' <summary>
	''' This handle has no read or write access. It is kept for querying attributes, capabilities
	''' and buffer counts, and is closed by the next search or in Shutdown; 0 once closed.
	''' </summary>
	Private HIDHandle As Integer
	Private HIDUsage As String
	Private MyDeviceDetected As Boolean
	Private MyDevicePathName As String
	Private MyHID As New Hid
	''' <summary>
	''' This is 0 before Connect and -1 if opening it failed.
	''' </summary>
	Private ReadHandle As Integer
	Private WriteHandle As Integer
	
	' *********************************************************************************
	' Variables with form-module scope
	' These hold information used within this form module only
	' *********************************************************************************
	' Instantiate new objects of my helper classes.
	Dim MyDebugging As New Debugging
	Dim MyDeviceManagement As New DeviceManagement
	
	''' <summary>
	''' Set in frmMain_Load. Connect and OnDeviceChange reach the form through this field.
	''' </summary>
	Friend frmMy As frmMain
	
	Friend Sub OnDeviceChange(ByVal m As Message)
		' *************************************************************************************************
		'FUNCTION: Called when a WM_DEVICECHANGE message has arrived, indicating that a device has been attached
		'   or removed.
		'
		' Parameters: Message
		'
		' *************************************************************************************************
		
        Debug.WriteLine("WM_DEVICECHANGE")

        Dim ex As Exception
        Try
            ' WParam contains an event type code indicating the type of notification,
            ' such as a device being attached or removed.
            ' DBT_DEVICEARRIVAL = 32768 (0x8000) indicates that a device or piece of media
            ' has been inserted and is now available.
            ' DBT_DEVICEREMOVECOMPLETE = 32772 (0x8004) is send after a device has been removed.
            If (m.WParam.ToInt32 = DBT_DEVICEARRIVAL) Then
                Debug.WriteLine("A device has been attached.")

                ' On arrival the code only logs. Reconnecting is left to the next timer tick,
                ' which calls Connect while MyDeviceDetected is False.
                If MyDeviceManagement.DeviceNameMatch(m, MyDevicePathName) Then
                    Debug.WriteLine("My device attached")
                End If
            ElseIf (m.WParam.ToInt32 = DBT_DEVICEREMOVECOMPLETE) Then
                Debug.WriteLine("A device has been removed.")

                If MyDeviceManagement.DeviceNameMatch(m, MyDevicePathName) Then
                    ' My HID detected, set MyDeviceDetected Flag to False.
                    ' A subsequent attempt to call MyDevice.Write will trigger
                    ' an attempt to obtain a new handle.
                    Debug.WriteLine("My device removed")

                    ' Only removal of the device whose path was saved in Connect clears the flag.
                    ' Removing other HIDs has no effect.
                    frmMy.MyDeviceDetected = False
                End If
            End If
        Catch ex
            HandleException(Me.Name, ex)
        End Try

	End Sub
	
	' Hands WM_DEVICECHANGE to OnDeviceChange; every message then goes on to the base class.
	Protected Overrides Sub WndProc(ByRef m As Message)
		If m.Msg = WM_DEVICECHANGE Then OnDeviceChange(m)
		MyBase.WndProc(m)
	End Sub
	
    ''' <summary>
    ''' Finds the first HID with the matching vendor and product ID. It then registers for device
    ''' notifications, reads the capabilities, and opens an overlapped read handle and a plain write
    ''' handle. It returns True once the device is found, even if those later handles could not be
    ''' opened.
    ''' </summary>
    Private Function Connect() As Boolean
        Const Aldelia_Vendor_ID As Integer = 925
        Const AldeliaDevice_Product_ID As Integer = 1299
        Dim Buffer(127) As String
        Dim classGuid As System.Guid
        Dim GuidString As String
        Dim MySecurityAttributes As FileIOApiDeclarations.SECURITY_ATTRIBUTES
        Dim Result As Boolean
        Dim x As Integer
        Dim Status As Boolean
        Dim MyVid As Short
        Dim MyPid As Short
        Dim ex As Exception
        Try
            ' These are reset before the search so that a search that fails or throws leaves
            ' MyDeviceDetected False.
            classGuid = System.Guid.Empty
            Result = False
            MyDeviceDetected = False

            MySecurityAttributes.lpSecurityDescriptor = 0
            ' In Visual Basic CInt(True) is -1, and the API treats any nonzero value as TRUE.
            MySecurityAttributes.bInheritHandle = CInt(True)
            MySecurityAttributes.nLength = Len(MySecurityAttributes)
            ' Val reads the decimal digits of the constant as hex digits, so 925 becomes &h925 =
            ' 2341 and 1299 becomes &h1299 = 4761. These are the values compared with the device's
            ' VendorID and ProductID. Both fit in a Short.
            MyVid = CShort(Val("&h" & Aldelia_Vendor_ID))
            MyPid = CShort(Val("&h" & AldeliaDevice_Product_ID))
            ' The same HID class GUID is used both for enumerating paths and for registering
            ' notifications.
            Call HidApiDeclarations.HidD_GetHidGuid(classGuid)
            System.Diagnostics.Debug.WriteLine(MyDebugging.ResultOfAPICall("GetHidGuid"))
            GuidString = classGuid.ToString()
            System.Diagnostics.Debug.WriteLine("  GUID for system HIDs: " & GuidString)
            If (MyDeviceManagement.FindDeviceFromGuid(classGuid, Buffer)) Then
                ' ***
                ' API function: CreateFile
                '
                ' Purpose: Retrieves a handle to a device.
                '
                ' Accepts:
                ' A device path or filename returned by SetupDiGetDeviceInterfaceDetail.
                ' Device access requested
                ' Share mode
                ' Security attributes (optional)
                ' Action to take on existing files
                ' File attributes and flags
                ' Handle to a template file (optional)
                '
                ' Returns: a handle or INVALID_HANDLE_VALUE
                '*** 
                ' The handle of the device matched by the last search is closed before the new search.
                If (HIDHandle <> 0) And (HIDHandle <> -1) Then FileIOApiDeclarations.CloseHandle(HIDHandle)
                x = 0
                Do
                    HIDHandle = FileIOApiDeclarations.CreateFile(Buffer(x), 0, FileIOApiDeclarations.FILE_SHARE_READ Or FileIOApiDeclarations.FILE_SHARE_WRITE, MySecurityAttributes, FileIOApiDeclarations.OPEN_EXISTING, 0, 0)
                    System.Diagnostics.Debug.WriteLine(MyDebugging.ResultOfAPICall("CreateFile"))
                    System.Diagnostics.Debug.WriteLine("  Returned handle: " & Hex(HIDHandle) & "h")
                    ' ***
                    'API function: GetAttributes
                    '
                    ' Purpose: Retrieves the Vendor ID, Product ID, and version of an HID.
                    '
                    ' Accepts:
                    '  A handle to a device.
                    '  A pointer to a HIDD_ATTRIBUTES structure for information returned about the
                    '    device.
                    '
                    ' Returns:
                    '   In the HIDD_ATTRIBUTES structure, the Vendor ID, Product ID, and version for
                    '    the is returned.
                    '  True on success, False on failure.
                    '***
                    If (HIDHandle <> -1) Then
                        ' HidD_GetAttributes needs Size set to the structure's byte length before
                        ' the call, so this assignment must stay ahead of it.
                        MyHID.DeviceAttributes.Size = Marshal.SizeOf(MyHID.DeviceAttributes)
                        Status = HidApiDeclarations.HidD_GetAttributes(HIDHandle, MyHID.DeviceAttributes)
                        System.Diagnostics.Debug.WriteLine(MyDebugging.ResultOfAPICall("HidD_GetAttributes"))
                        If (Status) Then
                            System.Diagnostics.Debug.WriteLine("  HIDD_ATTRIBUTES structure filled without error.")
                            System.Diagnostics.Debug.WriteLine("  Structure size: " & CStr(MyHID.DeviceAttributes.Size))
                            System.Diagnostics.Debug.WriteLine("  Vendor ID: " & Hex(MyHID.DeviceAttributes.VendorID))
                            System.Diagnostics.Debug.WriteLine("  Product ID: " & Hex(MyHID.DeviceAttributes.ProductID))
                            System.Diagnostics.Debug.WriteLine("  Version Number: " & Hex(MyHID.DeviceAttributes.VersionNumber))

                            ' ***
                            ' Find out if the device matches the one we're looking for.
                            ' ***

                            If (((MyHID.DeviceAttributes.VendorID = MyVid) And (MyHID.DeviceAttributes.ProductID = MyPid))) Then
                                System.Diagnostics.Debug.WriteLine("  My device detected")
                                ' Device detected, set DeviceDetected True.
                                MyDeviceDetected = True
                                'Save the DeviceNameString 
                                MyDevicePathName = Buffer(x)
                            Else
                                MyDeviceDetected = False
                                ' Handles to devices that don't match are closed here, so the only
                                ' one left open is the handle of the matched device.
                                Status = FileIOApiDeclarations.CloseHandle(HIDHandle)
                                System.Diagnostics.Debug.WriteLine(MyDebugging.ResultOfAPICall("CloseHandle"))
                                HIDHandle = 0
                            End If
                        Else
                            System.Diagnostics.Debug.WriteLine("  Error in filling HIDD_ATTRIBUTES structure.")
                            MyDeviceDetected = False
                            Status = FileIOApiDeclarations.CloseHandle(HIDHandle)
                            HIDHandle = 0
                        End If
                    End If
                    x = x + 1
                Loop Until ((MyDeviceDetected = True) Or (x = UBound(Buffer) + 1))
            End If

            ' ***********************************************************************************
            ' If the device was detected, register for device notifications and
            ' get information about the device.
            ' ***********************************************************************************
            If (MyDeviceDetected) Then
                ' ***
                ' Register to receive notifications if the device is removed or attached.
                ' The registration of the last search is stopped first.
                ' ***
                If DeviceNotificationHandle <> IntPtr.Zero Then MyDeviceManagement.StopReceivingDeviceNotifications(DeviceNotificationHandle)
                Result = MyDeviceManagement.RegisterForDeviceNotifications(MyDevicePathName, frmMy.Handle, classGuid, DeviceNotificationHandle)
                System.Diagnostics.Debug.WriteLine("RegisterForDeviceNotifications = " & CStr(Result))
                ' ***

                ' Get the Capabilities of a HID.
                ' Saved for possible use by ActivateDevice in a modified version of this project.
                ' ***
                MyHID.Capabilities = MyHID.GetDeviceCapabilities(HIDHandle)

                ' Get a handle for writing Output reports.
                If Result = True Then
                    HIDUsage = MyHID.GetHIDUsage(MyHID.Capabilities)
                    ' ***
                    ' Get the Input Report buffer size.
                    ' ***
                    GetInputReportBufferSize()

                    ' ***
                    ' Get handles to use in requesting Input and Output reports.
                    ' ***

                    ' ***************************************************************************************
                    ' API function: CreateFile
                    '
                    ' Purpose: Retrieves a handle to a device.
                    '
                    ' Accepts:
                    ' A device path or filename returned by SetupDiGetDeviceInterfaceDetail.
                    ' Device access requested
                    ' Share mode
                    ' Security attributes (optional)
                    ' Action to take on existing files
                    ' File attributes and flags
                    ' Handle to a template file (optional)
                    '
                    ' Returns: a handle without read or write access.
                    ' This enables obtaining information about all HIDs, even system
                    ' keyboards and mice.
                    ' Separate handles are used for reading and writing.
                    '
                    ' NOTE: Enable sharing to enable other devices to open the device.
                    ' ***************************************************************************************

                    ' Get a handle to read Input reports.
                    ' Using FILE_FLAG_OVERLAPPED enables both reading and writing without blocking.
                    ' To successfully open an already open device with FILE_FLAG_OVERLAPPED, set sharing Read/Write.
                    ' The read and write handles of the last search are closed before they are replaced.
                    If (ReadHandle <> 0) And (ReadHandle <> -1) Then FileIOApiDeclarations.CloseHandle(ReadHandle)
                    ReadHandle = FileIOApiDeclarations.CreateFile(MyDevicePathName, FileIOApiDeclarations.GENERIC_READ, FileIOApiDeclarations.FILE_SHARE_READ Or FileIOApiDeclarations.FILE_SHARE_WRITE, MySecurityAttributes, FileIOApiDeclarations.OPEN_EXISTING, FileIOApiDeclarations.FILE_FLAG_OVERLAPPED, 0)
                    ' When the read handle can't be opened, WriteHandle is not opened either and
                    ' keeps its earlier value. ExclusiveAccess marks this case.
                    If ReadHandle = -1 Then
                        ExclusiveAccess = True
                    Else
                        ' Get a handle to write Output reports.
                        If (WriteHandle <> 0) And (WriteHandle <> -1) Then FileIOApiDeclarations.CloseHandle(WriteHandle)
                        WriteHandle = FileIOApiDeclarations.CreateFile(MyDevicePathName, FileIOApiDeclarations.GENERIC_WRITE, FileIOApiDeclarations.FILE_SHARE_READ Or FileIOApiDeclarations.FILE_SHARE_WRITE, MySecurityAttributes, FileIOApiDeclarations.OPEN_EXISTING, 0, 0)

                        ' Prepare to use overlapped I/O.
                        MyHID.FlushQueue(ReadHandle)
                    End If
                End If
            End If
            ' If an exception is caught, the function returns the default value False.
            Connect = MyDeviceDetected
            Exit Function
        Catch ex
            HandleException(Me.Name, ex)
        End Try
    End Function

    Private Function ExchangeInputAndOutputReports() As Boolean
        Dim Byte1 As String
        Dim i As Integer
        Dim Result As Boolean
        ' The buffer is sized on every call from OutputReportByteLength. Byte 0 holds the report
        ' ID and bytes 1 to 9 hold channels 1 to 9, so a report shorter than 10 bytes makes the
        ' indexing throw into the Catch below.
        Dim WriteBuffer() As Byte
        Try
            Result = False

            ' ***
            ' If found, exchange Input and Output reports with the device.
            ' ***

            If (ReadHandle <> -1) And (WriteHandle <> -1) Then
                ' ***
                ' Don't attempt to exchange reports if valid handles aren't available
                ' (as for a mouse or keyboard under Windows 2000 and later.)
                ' ***

                ' ***
                ' Do nothing if the device doesn't support Output reports.
                ' ***
                If MyHID.Capabilities.OutputReportByteLength > 0 Then
                    ' Set the size of the Output report buffer.
                    ReDim WriteBuffer(MyHID.Capabilities.OutputReportByteLength - 1)

                    ' ***
                    ' Store the report ID in the first byte of the buffer:
                    ' ***
                    WriteBuffer(0) = 0
                    'set data to write for each channel (Output report)
                    WriteBuffer(1) = CByte(HScrollBar1.Value)
                    'HScrollBar1.value is the data which will be sent out to the port 
                    WriteBuffer(2) = CByte(HScrollBar2.Value)
                    'HScrollBar2.value is the data which will be sent out to the port 
                    WriteBuffer(3) = CByte(HScrollBar3.Value)
                    'HScrollBar3.value is the data which will be sent out to the port 
                    WriteBuffer(4) = CByte(HScrollBar4.Value)
                    'HScrollBar4.value is the data which will be sent out to the port 
                    WriteBuffer(5) = CByte(HScrollBar5.Value)
                    'HScrollBar5.value is the data which will be sent out to the port 
                    WriteBuffer(6) = CByte(HScrollBar6.Value)
                    'HScrollBar6.value is the data which will be sent out to the port 
                    WriteBuffer(7) = CByte(HScrollBar7.Value)
                    'HScrollBar7.value is the data which will be sent out to the port 
                    WriteBuffer(8) = CByte(HScrollBar8.Value)
                    'HScrollBar8.value is the data which will be sent out to the port 
                    WriteBuffer(9) = CByte(HScrollBar9.Value)
                    'HScrollBar9.value is the data which will be sent out to the port 

                    ' ***
                    '  The first byte of the write buffer contains the Report ID.
                    '  For devices with only a single Report ID, set the buffer's
                    '  first byte to zero
                    ' ***

                    ' ***
                    ' Write an Output report to the device.
                    '
                    ' Reports can be sent to the control endpoint by using the 
                    ' Windows API WriteFile function.
                    '
                    ' Some devices can't accept reports larger than the 
                    ' Output Report Byte Length  - 1
                    ' from USB_CAPS, instead send reports in chunks.
                    ' ***
    
                    ' Writing to the output report
                    'Output report class instance called MyOutputReport is created
                    'the MyOutputReport class is defined in hid.vb 
                    'THIS IS THE ONLY WAY TO WRITE THE OUTPUT REPORT TO THE DEVICE
                    Dim MyOutputReport As New Hid.OutputReport
                    ' Each slider runs from 1 to 255, so CByte never overflows and no channel is
                    ' ever sent as 0.
                    Result = MyOutputReport.Write(WriteBuffer, WriteHandle)

                    ' Format the first bytes of the Output buffer as hex.
                    If (Result = True) Then
                        For i = 1 To 2
                            If (Len(Hex(WriteBuffer(i))) < 2) Then
                                Byte1 = "0" & Hex(WriteBuffer(i))
                            Else
                                Byte1 = Hex(WriteBuffer(i))
                            End If
                        Next i
                    End If
                End If
                Result = False
            End If

            ExchangeInputAndOutputReports = Result
            ' On an exception, Exit Function is skipped and the function returns the default value
            ' False.
            Exit Function
        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try
    End Function

	' *********************************************************************************
	'   Discontinues reading and writing to the device to free resources and memory.
	' *********************************************************************************
	Private Sub frmMain_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed

		Try

			' Shut down communications with the device.

			Shutdown()

		Catch ex As Exception

			HandleException(Me.Name, ex)

		End Try

	End Sub
	
	' *********************************************************************************
	'   Fills the Scroll bars with their default values and starts the timer.
	' *********************************************************************************
	Private Sub frmMain_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

		Try

            ' frmMy must be set before the timer can run Connect, which passes frmMy.Handle when
            ' registering for notifications. OnDeviceChange also writes through frmMy.
            frmMy = Me
            ' The constructor has already made this form the default instance, so DefInstance
            ' returns this same window and no second form is created.
            DefInstance.Show()
			
			' Startup processing stuff.
			
			Startup()
			'sets the value for each scroll bar
			HScrollBar1.Value = 150
			' The designer already uses 150; setting the values again keeps every channel at a
			' known start value before the timer sends its first report.
			HScrollBar2.Value = 150
			HScrollBar3.Value = 150
			HScrollBar4.Value = 150
			HScrollBar5.Value = 150
			HScrollBar6.Value = 150
			HScrollBar7.Value = 150
			HScrollBar8.Value = 150
			HScrollBar9.Value = 150
			Timer1.Enabled = True
		Catch ex As Exception

			HandleException(Me.Name, ex)

		End Try

	End Sub
	
	' *********************************************************************************
	' Retrieves the number of buffers maintained by HID.DLL for Input reports from
	' the given HID.
	' Requires: A valid a HID handle.
	' *********************************************************************************
	Private Sub GetInputReportBufferSize()
		' ************************************************************************************************
		' Retrieves the number of buffers maintained by HID.DLL for Input reports from the given HID.
		' Requires: A valid a HID handle.
		' ************************************************************************************************
		
        Dim NumberOfBuffers As Integer

        Try
		
            MyHID.GetNumberOfInputBuffers(HIDHandle, NumberOfBuffers)
        Catch ex As Exception
            HandleException(Me.Name, ex)
        End Try

	End Sub
	
	' *********************************************************************************
	'   Connects to the device if needed and sends the channel values
	'   as an Output report.
	' *********************************************************************************
	Private Sub ReadAndWriteToDevice()
		' Test for the presence of the device, exchange Input and Output reports,
		' and show the connection status on the form.
		' ***
        Try

            ' While the device is missing, every tick retries the full Connect search.
            If (Not MyDeviceDetected) Then MyDeviceDetected = Connect()
			
            If (MyDeviceDetected) Then
                MyDeviceDetected = ExchangeInputAndOutputReports()
                ' Label6 (green) and Label8 (red) sit at the same spot on the form, so exactly one
                ' of them should be visible at a time.
                Label6.Visible = True
                Label8.Visible = False
                Label10.Text = "Connected"
			
            Else
                Label6.Visible = False
                Label8.Visible = True
                Label10.Text = "Not Connected"

            End If

        Catch ex As Exception

            HandleException(Me.Name, ex)

        End Try

	End Sub
	
	' ********************************************************************************
	' Destroys Windows objects created or obtained previously.
	' Stops receiving notification messages.
	' ********************************************************************************
	Private Sub Shutdown()

        Try
            ' Handle fields start at 0, so a handle that was never assigned or is closed is skipped.
            If (Not (HIDHandle = 0)) Then
                FileIOApiDeclarations.CloseHandle(HIDHandle)
            End If

            If (Not (ReadHandle = 0)) Then
                FileIOApiDeclarations.CloseHandle(ReadHandle)
            End If

            If (Not (WriteHandle = 0)) Then
                FileIOApiDeclarations.CloseHandle(WriteHandle)
            End If

            ' Stop receiving notifications.
            MyDeviceManagement.StopReceivingDeviceNotifications(DeviceNotificationHandle)

        Catch ex As Exception

            HandleException(Me.Name, ex)

        End Try

	End Sub
	
	' ********************************************************************************
	' Initialize
	' ********************************************************************************
	Private Sub Startup()
		' Initialize variables.

        Try
            ' This replaces the Hid instance created by the field initializer before any device
            ' access happens.
            MyHID = New Hid
            Timer1.Enabled = True

        Catch ex As Exception
            HandleException(Me.Name, ex)

        End Try

	End Sub
	
	''' <summary>
	''' This is shared so it can be called without an instance. It shows a modal message box and
	''' also writes the text to the debug output.
	''' </summary>
	Public Shared Sub HandleException(ByVal moduleName As String, ByVal e As System.Exception)
        Dim msg, Caption As String
        Try

            msg = "Exception: " & e.Message & vbNewLine & "Module: " & moduleName & vbNewLine & "Method: " & e.TargetSite.Name
            Caption = "Unexpected Exception"
            MessageBox.Show(msg, Caption, MessageBoxButtons.OK)
            System.Diagnostics.Debug.Write(msg)
        Finally


        End Try
    End Sub
    
    ''' <summary>
    ''' The designer sets the interval to 1 ms. Tick runs on the UI thread, so the scroll bars and
    ''' labels can be touched directly. Every tick sends all nine values, even when no slider has
    ''' moved.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick


        ReadAndWriteToDevice()
        'Output the data to each appropriate channel
        Label2.Text = HScrollBar1.Value.ToString
        Label3.Text = HScrollBar2.Value.ToString
        Label5.Text = HScrollBar3.Value.ToString
        Label7.Text = HScrollBar4.Value.ToString
        ' Label names don't follow channel order. This pairing matches the rows in the designer
        ' layout.
        Label40.Text = HScrollBar5.Value.ToString
        Label38.Text = HScrollBar6.Value.ToString
        Label36.Text = HScrollBar7.Value.ToString
        Label34.Text = HScrollBar8.Value.ToString
        Label4.Text = HScrollBar9.Value.ToString

    End Sub
End Class
