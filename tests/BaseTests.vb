' Start, connect, clock, disconnect and notification, each through Form1's default instance.
<Collection("Rig")>
Public Class BaseTests

    ''' <summary>
    ''' Controls that must stay disabled until a base has answered the probe and be enabled once it
    ''' has; the start, connect and disconnect tests all check this set.
    ''' </summary>
    Private Shared Function NeedBase(ByVal form As Form1) As Control()
        Return New Control() {form.txtDevName, form.btnAddDevice, form.btnDelDevice, form.btnMoveUp, form.btnMoveDown,
                              form.btnSave, form.Label1, form.Label2, form.txtNotify, form.btnSendNot}
    End Function

    <Fact>
    Public Sub StartShowsMainWindowWithBaseControlsDisabled()
        RunOnUi(Sub()
                    Dim form = Fresh()
                    Dim app = Global.TaldaFen.My.MyProject.Application
                    ' Calls the application's non-public OnCreateMainForm through reflection to
                    ' check that the main form it picks is the same Form1 default instance that
                    ' Fresh just created and showed.
                    GetType(Form1).Assembly.GetType("TaldaFen.My.MyApplication").GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
                    Assert.Same(form, app.ApplicationContext.MainForm)
                    Assert.Equal("TorneRex Connect", form.Text)
                    Assert.NotNull(form.Icon)
                    Assert.True(form.btnConnect.Enabled)
                    Assert.All(NeedBase(form), Sub(c) Assert.False(c.Enabled, c.Name))
                End Sub)
    End Sub

    <Fact>
    Public Sub ConnectFindsTheBaseAndEnablesItsControls()
        RunOnUi(Sub()
                    Dim form = Connect()
                    Assert.Equal("Disconnect from " & AppPort, form.btnConnect.Text)
                    Assert.True(form.btnConnect.Enabled)
                    Assert.All(NeedBase(form), Sub(c) Assert.True(c.Enabled, c.Name))
                End Sub)
    End Sub

    <Fact>
    Public Sub ProbePassesAPortThatWontOpenAndEndsInRetry()
        RunOnUi(Sub()
                    Dim form = Fresh()
                    ' Puts a path with no pty behind it ahead of the rig's port, so the probe must
                    ' get past a port that cannot be opened and still reach the base.
                    StartProbe(form, Path.Combine(Path.GetTempPath(), "taldafen-none0"))
                    ' The base still receives "GP" within 10 seconds, which shows the probe moved
                    ' on to the rig's port after the first port failed.
                    Assert.Equal("GP", BaseReads(10))
                    ' The base never replies, so this waits up to 5 seconds for the probe to give
                    ' up and offer a retry.
                    Pump(Function() form.btnConnect.Text = "Failed. Retry Connection.", 5)
                    Assert.Equal("Failed. Retry Connection.", form.btnConnect.Text)
                    Assert.True(form.btnConnect.Enabled)
                    Assert.False(form.btnSave.Enabled)
                End Sub)
    End Sub

    <Fact>
    Public Sub ClockIsSetAfterTheHandshake()
        RunOnUi(Sub()
                    Dim clockLine As String = Nothing
                    ' Builds the date prefix from unpadded month, day and year joined by "/",
                    ' escaped so it matches as literal text.
                    Dim today = "^" & Text.RegularExpressions.Regex.Escape(Date.Today.Month & "/" & Date.Today.Day & "/" & Date.Today.Year)
                    Connect(clockLine)
                    ' After the date come an hour of one or two digits, minutes and seconds, with
                    ' an optional ":0." or ":1." suffix at the end.
                    Assert.Matches(today & "/\d{1,2}:\d\d:\d\d(:[01]\.)?$", clockLine)

                    ' The internet answers (a local proxy stands in), but the time page has not loaded.
                    Dim web As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
                    web.Start()
                    Task.Run(Sub()
                                 Do
                                     Using peer = web.AcceptTcpClient(), stream = peer.GetStream()
                                         ' Reads and discards up to 4096 bytes of the request
                                         ' before answering.
                                         stream.Read(New Byte(4095) {}, 0, 4096)
                                         ' The count of 19 bytes is the 15-character status line
                                         ' plus two CRLF pairs, so every request gets a 200 reply
                                         ' with no headers and an empty body.
                                         stream.Write(Text.Encoding.ASCII.GetBytes("HTTP/1.0 200 OK" & vbCrLf & vbCrLf), 0, 19)
                                     End Using
                                 Loop
                             End Sub)
                    Dim proxy = Net.WebRequest.DefaultWebProxy
                    ' Web requests that use the default proxy now go to the local listener.
                    Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://localhost:" & CType(web.LocalEndpoint, Net.IPEndPoint).Port)
                    Try
                        Connect(clockLine)
                    Finally
                        ' The proxy is restored and the listener stopped even when Connect fails,
                        ' so later tests in the collection are unaffected.
                        Net.WebRequest.DefaultWebProxy = proxy
                        web.Stop()
                    End Try
                    ' With an empty time page, only the date prefix of the clock line is checked.
                    Assert.Matches(today & "/", clockLine)
                End Sub)
    End Sub

    <Fact>
    Public Sub DisconnectClosesThePortAndDisablesControls()
        RunOnUi(Sub()
                    Dim form = Connect()
                    ' A second click on the connect button disconnects.
                    form.btnConnect.PerformClick()
                    Assert.False(form.SerialPort1.IsOpen)
                    Assert.Equal("Connect to TorneRex Base", form.btnConnect.Text)
                    Assert.All(NeedBase(form), Sub(c) Assert.False(c.Enabled, c.Name))
                End Sub)
    End Sub

    <Fact>
    Public Sub NotificationIsSentAndEmptyTextIsRefused()
        RunOnUi(Sub()
                    Dim form = Connect()
                    form.txtNotify.Text = "Kettle boiled"
                    form.btnSendNot.PerformClick()
                    ' The notification reaches the base with "n" in front of it, and the text box
                    ' is then cleared.
                    Assert.Equal("nKettle boiled", BaseReads())
                    Assert.Equal("", form.txtNotify.Text)

                    ' Clicking again with the box now empty shows a message instead of sending
                    ' anything.
                    Assert.Equal("Please enter notification text.", MessageOf(AddressOf form.btnSendNot.PerformClick))
                    Assert.Null(BaseReads(0.5))
                End Sub)
    End Sub
End Class
