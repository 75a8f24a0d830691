' The serial test rig: a socat pty pair stands in for the cable, and this side plays the base.
' Every test body runs on one UI thread, as My.Forms keeps its default instances per thread.

Public Module Rig
    Public ReadOnly AppPort As String = Path.Combine(Path.GetTempPath(), "taldafen-app0")
    Private ReadOnly BasePort As String = Path.Combine(Path.GetTempPath(), "taldafen-base0")
    Private ReadOnly work As New BlockingCollection(Of Action)
    Private cable As Process
    Private base As SerialPort
    Private received As String

    Sub New()
        Dim ui As New Thread(Sub()
                                 For Each body In work.GetConsumingEnumerable()
                                     body()
                                 Next
                             End Sub) With {.IsBackground = True}
        ui.SetApartmentState(ApartmentState.STA)
        ui.Start()
    End Sub

    Public Sub RunOnUi(ByVal body As Action)
        Dim failure As Exception = Nothing
        Dim done As New ManualResetEventSlim()
        work.Add(Sub()
                     Try
                         body()
                     Catch ex As Exception
                         failure = ex
                     End Try
                     done.Set()
                 End Sub)
        Assert.True(done.Wait(TimeSpan.FromSeconds(60)), "the test hung")
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    ''' <summary>A new cable and base, and a new default instance of Form1, shown.</summary>
    Public Function Fresh() As Form1
        Global.TaldaFen.My.MyProject.Forms.Form1 = Nothing
        Global.TaldaFen.My.MyProject.Forms.addDevice = Nothing
        Unplug()
        File.Delete(AppPort)
        File.Delete(BasePort)
        cable = Process.Start(New ProcessStartInfo("socat", "pty,raw,echo=0,link=" & AppPort & " pty,raw,echo=0,link=" & BasePort) With {.UseShellExecute = False})
        Pump(Function() File.Exists(AppPort) AndAlso File.Exists(BasePort), 5)
        base = New SerialPort(BasePort)
        base.Open()
        received = ""
        Dim form = Global.TaldaFen.My.MyProject.Forms.Form1
        form.Show()
        Return form
    End Function

    Public Sub Unplug()
        If base IsNot Nothing Then base.Close()
        If cable IsNot Nothing AndAlso Not cable.HasExited Then cable.Kill()
    End Sub

    ''' <summary>Clicks Connect and puts the given ports, then the rig's port, in place of the machine's ports in the probe list.</summary>
    Public Sub StartProbe(ByVal form As Form1, ByVal ParamArray before() As String)
        form.btnConnect.PerformClick()
        Dim ports = CType(GetType(Form1).GetField("comPorts", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), ArrayList)
        ports.Clear()
        ports.AddRange(before)
        ports.Add(AppPort)
    End Sub

    ''' <summary>A Form1 whose base has answered the probe; clockLine is the time line the base got.</summary>
    Public Function Connect(Optional ByRef clockLine As String = Nothing) As Form1
        Dim form = Fresh()
        StartProbe(form)
        Assert.Equal("GP", BaseReads())
        BaseSends(form, "OK")
        Assert.Equal("t", BaseReads())
        clockLine = BaseReads()
        Return form
    End Function

    ''' <summary>The next line the base receives, or Nothing when none comes.</summary>
    Public Function BaseReads(Optional ByVal seconds As Double = 5) As String
        Pump(Function()
                 If base.BytesToRead > 0 Then received &= base.ReadExisting()
                 Return received.Contains(vbLf)
             End Function, seconds)
        If Not received.Contains(vbLf) Then Return Nothing
        Dim line = received.Substring(0, received.IndexOf(vbLf))
        received = received.Substring(line.Length + 1)
        Return line
    End Function

    ''' <summary>The base writes a line, or a piece of one; the port's DataReceived is raised, as Mono never raises it.</summary>
    Public Sub BaseSends(ByVal form As Form1, ByVal text As String, Optional ByVal lineEnd As String = vbLf)
        base.Write(text & lineEnd)
        Pump(Function() form.SerialPort1.BytesToRead >= (text & lineEnd).Length, 2)
        Dim args = Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing)
        GetType(SerialPort).GetMethod("OnDataReceived", BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Type() {GetType(SerialDataReceivedEventArgs)}, Nothing).Invoke(form.SerialPort1, New Object() {args})
        Pump(Nothing, 0.3)
    End Sub

    ''' <summary>Types a name, clicks Add Device, lets the base send the tag (in the given pieces) and clicks the
    ''' dialog's button. Returns what the dialog's tag box showed.</summary>
    Public Function AddDevice(ByVal form As Form1, ByVal name As String, ByVal ParamArray tag() As String) As String
        Dim dialog = Global.TaldaFen.My.MyProject.Forms.addDevice
        Dim shown As String = Nothing
        form.txtDevName.Text = name
        OnNextTick(Sub()
                       For piece = 0 To tag.Length - 1
                           BaseSends(form, tag(piece), If(piece = tag.Length - 1, vbLf, ""))
                       Next
                       shown = dialog.txtRFID.Text
                       dialog.btnAdd.PerformClick()
                   End Sub)
        form.btnAddDevice.PerformClick()
        Return shown
    End Function

    ''' <summary>Runs click, closes the message box it shows and returns its text (Nothing when none showed).</summary>
    Public Function MessageOf(ByVal click As Action) As String
        Dim text As String = Nothing
        OnNextTick(Sub()
                       For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                           text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)
                           box.Close()
                       Next
                   End Sub)
        click()
        Return text
    End Function

    Private Sub OnNextTick(ByVal body As Action)
        Dim timer As New System.Windows.Forms.Timer With {.Interval = 300}
        AddHandler timer.Tick, Sub()
                                   timer.Dispose()
                                   body()
                               End Sub
        timer.Start()
    End Sub

    Public Sub Pump(ByVal done As Func(Of Boolean), ByVal seconds As Double)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until (done IsNot Nothing AndAlso done()) OrElse Date.Now > deadline
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
    End Sub
End Module

' All tests share the rig, one at a time; the cable is unplugged when they are done.
<CollectionDefinition("Rig")>
Public Class RigCollection
    Implements ICollectionFixture(Of RigCollection), IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Unplug()
    End Sub
End Class
