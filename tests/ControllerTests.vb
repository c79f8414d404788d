Imports System.Reflection
Imports System.Runtime.InteropServices

''' <summary>
''' The jobs of the program, each through frmMain as Sub Main starts it, against the stand-in in
''' stubs/ and the simulated devices in HID_DEVICE_DIR (both set by ./run.sh test).
''' </summary>
Public Class ControllerTests
    Implements IDisposable

    Private Const ControllerName As String = "vid_0925&pid_1299"
    Private Const DBT_DEVTYP_VOLUME As Integer = 2
    Private ReadOnly Devices As String = Environment.GetEnvironmentVariable("HID_DEVICE_DIR")
    Private ReadOnly ErrorBoxWatch As New Timer With {.Interval = 20}
    Private ErrorBoxes As Integer
    Private Form As frmMain

    Public Sub New()
        For Each device In Directory.GetFiles(Devices)
            File.Delete(device)
        Next
        AddHandler ErrorBoxWatch.Tick, AddressOf CloseErrorBoxes
    End Sub

    ' No job may end in an "Unexpected Exception" box, closing the window included.
    Public Sub Dispose() Implements IDisposable.Dispose
        Form?.Dispose()
        ErrorBoxWatch.Dispose()
        Assert.Equal(0, ErrorBoxes)
    End Sub

    <Fact>
    Public Sub StartShowsOneWindowWithTheSlidersAt150AndNotConnected()
        Start()

        Assert.True(Pump(Function() Not Form.Label6.Visible), "no tick ran")
        Assert.EndsWith("9 Channel Controller Sample", Form.Text)
        Assert.Same(Form, frmMain.DefInstance)
        Assert.Single(Application.OpenForms.OfType(Of frmMain))
        Assert.All(Sliders, Sub(slider) Assert.Equal(150, slider.Value))
        Assert.All(ValueLabels, Sub(label) Assert.Equal("150", label.Text))
        AssertStatus("Not Connected", Form.Label8)
    End Sub

    <Fact>
    Public Sub ConnectSkipsOtherHidsAndOpensTheController()
        Dim others = {Plug("vid_0925&pid_1300"), Plug("vid_0926&pid_1299")}
        Start()

        Assert.True(Pump(Function() Not Form.Label6.Visible), "no tick ran")
        AssertStatus("Not Connected", Form.Label8)

        Plug(ControllerName)
        Assert.True(Pump(Function() Form.Label10.Text = "Connected"))
        AssertStatus("Connected", Form.Label6)
        Assert.All(others, Sub(other) Assert.Empty(File.ReadAllBytes(other)))

        ' Each tick searches again; the handles and the registration of the last search are let go.
        Dim ticks = 0
        AddHandler Form.Timer1.Tick, Sub() ticks += 1
        Dim openBefore = OpenHandles()
        Assert.True(Pump(Function() ticks >= 100))
        Assert.InRange(OpenHandles(), openBefore - 20, openBefore + 20)
    End Sub

    <Fact>
    Public Sub SendWritesReportIdThenTheSlidersInChannelOrder()
        Dim controller = Plug(ControllerName)
        Start()
        Dim values = Enumerable.Range(1, 9).Select(Function(channel) channel * 21).ToArray()
        For channel = 0 To 8
            Sliders(channel).Value = values(channel)
        Next
        Dim report = {CByte(0)}.Concat(values.Select(Function(value) CByte(value))).ToArray()

        Pump(Function() File.ReadAllBytes(controller).SequenceEqual(report))
        Assert.Equal(report, File.ReadAllBytes(controller))
        Assert.Equal(values.Select(Function(value) CStr(value)), ValueLabels.Select(Function(label) label.Text))
    End Sub

    <Fact>
    Public Sub RemovalOfTheConnectedDeviceClearsTheFlagUntilItIsPluggedInAgain()
        Dim controller = Plug(ControllerName)
        Start()
        Assert.True(Pump(Function() Form.Label10.Text = "Connected"))
        Form.Timer1.Enabled = False
        Dim detected = FormField("MyDeviceDetected")
        Dim connectedPath = CStr(FormField("MyDevicePathName").GetValue(Form))

        ' Only a removal whose device interface broadcast names the connected path, in any case,
        ' clears the flag.
        For Each change In {(DBT_DEVICEARRIVAL, DBT_DEVTYP_DEVICEINTERFACE, connectedPath, True),
                            (DBT_DEVICEREMOVECOMPLETE, DBT_DEVTYP_DEVICEINTERFACE, Path.Combine(Devices, "vid_0925&pid_1300"), True),
                            (DBT_DEVICEREMOVECOMPLETE, DBT_DEVTYP_VOLUME, connectedPath, True),
                            (DBT_DEVICEREMOVECOMPLETE, DBT_DEVTYP_DEVICEINTERFACE, connectedPath.ToUpperInvariant(), False)}
            detected.SetValue(Form, True)
            SendDeviceChange(change.Item1, change.Item2, change.Item3)
            Assert.Equal(change.Item4, detected.GetValue(Form))
        Next

        Form.Timer1.Enabled = True
        File.Delete(controller)
        Assert.True(Pump(Function() Form.Label10.Text = "Not Connected"))
        AssertStatus("Not Connected", Form.Label8)
        Plug(ControllerName)
        Assert.True(Pump(Function() Form.Label10.Text = "Connected"))
        AssertStatus("Connected", Form.Label6)
    End Sub

    <Fact>
    Public Sub CloseEndsTheConnectedWindow()
        Plug(ControllerName)
        Start()
        Assert.True(Pump(Function() Form.Label10.Text = "Connected"))

        Form.Close()
        Assert.True(Form.IsDisposed)
        Assert.Empty(Application.OpenForms.OfType(Of frmMain))
    End Sub

    ' Starts the window as Sub Main does in a new process, where there is no default form yet.
    Private Sub Start()
        frmMain.DefInstance = Nothing
        Form = New frmMain
        ' Mono starts a timer only on a thread that has a message queue: the handle makes one.
        Form.Handle.ToInt64()
        ErrorBoxWatch.Start()
        Form.Show()
    End Sub

    ' Lets the form's timer tick until the condition holds, for ten seconds at most.
    Private Function Pump(condition As Func(Of Boolean)) As Boolean
        Dim watch = Stopwatch.StartNew()
        Do Until condition() OrElse watch.Elapsed.TotalSeconds > 10
            Application.DoEvents()
            Threading.Thread.Sleep(1)
        Loop
        Return condition()
    End Function

    ' A box would hold the test up: it is counted and closed, and the form's timer, which would
    ' raise the next one, stopped, so that the test ends and fails.
    Private Sub CloseErrorBoxes(sender As Object, e As EventArgs)
        For Each box In Application.OpenForms.OfType(Of Form).Where(Function(f) f.Text = "Unexpected Exception").ToList()
            ErrorBoxes += 1
            Form.Timer1.Enabled = False
            box.Close()
        Next
    End Sub

    ' Plugs a simulated device in; its file will hold the last report that it received.
    Private Function Plug(name As String) As String
        Dim device = Path.Combine(Devices, name)
        File.WriteAllBytes(device, {})
        Return device
    End Function

    ' Hands the form a WM_DEVICECHANGE whose LParam points at a broadcast carrying the name.
    Private Sub SendDeviceChange(eventType As Integer, deviceType As Integer, name As String)
        Dim nameOffset = Marshal.OffsetOf(GetType(DEV_BROADCAST_DEVICEINTERFACE), "dbcc_name").ToInt32()
        Dim nameBytes = If(Marshal.SystemDefaultCharSize = 1, Text.Encoding.UTF8, Text.Encoding.Unicode).GetBytes(name & vbNullChar)
        Dim broadcast = Marshal.AllocHGlobal(nameOffset + nameBytes.Length)
        Try
            Marshal.WriteInt32(broadcast, 0, nameOffset + nameBytes.Length)
            Marshal.WriteInt32(broadcast, 4, deviceType)
            Marshal.Copy(nameBytes, 0, broadcast + nameOffset, nameBytes.Length)
            Dim message = System.Windows.Forms.Message.Create(Form.Handle, WM_DEVICECHANGE, New IntPtr(eventType), broadcast)
            GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, {message})
        Finally
            Marshal.FreeHGlobal(broadcast)
        End Try
    End Sub

    ' The stand-in's handles and registrations are the process's open file descriptors.
    Private Function OpenHandles() As Integer
        Return Directory.GetFileSystemEntries("/proc/self/fd").Length
    End Function

    Private Function FormField(name As String) As FieldInfo
        Return GetType(frmMain).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance)
    End Function

    Private Sub AssertStatus(text As String, light As Label)
        Assert.Equal(text, Form.Label10.Text)
        Assert.True(light.Visible)
        Assert.False(If(light Is Form.Label6, Form.Label8, Form.Label6).Visible)
    End Sub

    Private Function Sliders() As HScrollBar()
        Return {Form.HScrollBar1, Form.HScrollBar2, Form.HScrollBar3, Form.HScrollBar4, Form.HScrollBar5, Form.HScrollBar6, Form.HScrollBar7, Form.HScrollBar8, Form.HScrollBar9}
    End Function

    ' The value labels of channels 1 to 9.
    Private Function ValueLabels() As Label()
        Return {Form.Label2, Form.Label3, Form.Label5, Form.Label7, Form.Label40, Form.Label38, Form.Label36, Form.Label34, Form.Label4}
    End Function
End Class
