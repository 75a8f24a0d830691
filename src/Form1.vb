' Finds the serial port that the base answers on, then exchanges text commands with it from a
' Windows form. Connecting lists the ports and starts detectCOM, which opens one port and sends
' "GP". swCOM then closes that port and moves to the next, unless a reply containing "OK" reaches
' ShowString first. That reply stops both timers, sends "t", starts setClock to send the date and
' time, and enables the device and notification controls. Received text passes from the port's
' event thread to the UI thread through BeginInvoke and collects in serialRecv, while the connect
' button's caption holds the connect/disconnect state.
Imports System.Globalization
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Net

Public Class Form1
    ''' <summary>
    ''' Text received but not yet closed by a line feed, or not yet cleared by a handshake reply.
    ''' </summary>
    Public serialRecv As String
    ''' <summary>
    ''' Port names to probe, in the order detectCOM tries them; comIndex is the position of the one
    ''' being tried.
    ''' </summary>
    Private comPorts As ArrayList = New ArrayList
    Private comIndex As Integer
    ''' <summary>
    ''' Points at ShowString so DataReceived can run it on the UI thread.
    ''' </summary>
    Private myDelegate As New myMethodDelegate(AddressOf ShowString)
    Public Delegate Sub myMethodDelegate(ByVal [text] As String)

    ''' <summary>
    ''' A name whose last character isn't a digit loses that character, so "COM3x" is stored as
    ''' "COM3". An empty list re-enables the button at once; otherwise probing starts from the first
    ''' name.
    ''' </summary>
    Private Sub loadSerialList()
        comPorts.Clear()
        Dim tmpstring As String
        For Each tmpstring In My.Computer.Ports.SerialPortNames
            If IsNumeric(tmpstring.Substring(tmpstring.Length - 1)) Then
                comPorts.Add(tmpstring)
            Else
                comPorts.Add(tmpstring.Substring(0, tmpstring.Length - 1))
            End If
        Next
        If comPorts.Count = 0 Then
            MsgBox("TorneRex Base is not connected. Please connect TorneRex Base.")
            btnConnect.Text = "Connect to TorneRex Base"
            btnConnect.Enabled = True
        Else
            comIndex = 0
            detectCOM.Start()
        End If
    End Sub

    ''' <summary>
    ''' Every outgoing command goes through here; WriteLine appends the port's NewLine, and any
    ''' failure, such as writing to a closed port, only shows a message.
    ''' </summary>
    Public Sub SendSerialData(ByVal data As String)
        Try
            SerialPort1.WriteLine(data)
        Catch
            MsgBox("Failed. Cannot send to serial port.")
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread for each chunk read. "OK" anywhere in the buffer completes the
    ''' handshake, and this check stays active after connecting, so a later reply containing "OK"
    ''' sends "t" and starts setClock again.
    ''' </summary>
    Public Sub ShowString(ByVal myString As String)
        serialRecv &= myString
        If serialRecv.Contains("OK") Then
            detectCOM.Stop()
            swCOM.Stop()
            btnConnect.Text = "Disconnect from " & SerialPort1.PortName
            btnConnect.Enabled = True
            serialRecv = ""
            SendSerialData("t")
            setClock.Start()
            configEnabled(True)
        End If
        ' While the add-device dialog is open, the line received so far fills its RFID box; text
        ' can arrive in pieces, so a line ends only with its line feed.
        If addDevice.Visible Then
            addDevice.txtRFID.Text = serialRecv.TrimEnd(vbCrLf.ToCharArray())
        End If
        If serialRecv.EndsWith(vbLf) Then serialRecv = ""
    End Sub

    ''' <summary>
    ''' DataReceived fires off the UI thread, so the chunk is handed to ShowString through
    ''' BeginInvoke instead of touching controls here; read errors are dropped.
    ''' </summary>
    Private Sub SerialPort1_DataReceived(ByVal sender As System.Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        Try
            Dim myString As String = SerialPort1.ReadExisting
            Me.BeginInvoke(myDelegate, New Object() {myString})
        Catch
        End Try
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ' The caption is the state: "Disconnect from ..." has no capital-C "Connect", so it
        ' reaches the second branch, while "Connect to ..." and "Failed. Retry Connection." both
        ' start detection.
        If btnConnect.Text.Contains("Connect") Then
            btnConnect.Text = "Detecting COM Port..."
            btnConnect.Enabled = False
            loadSerialList()
        ElseIf btnConnect.Text.Contains("Disconnect") Then
            Try
                SerialPort1.Close()
                btnConnect.Text = "Connect to TorneRex Base"
                btnConnect.Enabled = True
                configEnabled(False)
            Catch
                MsgBox("Failed to close serial port.")
            End Try
        End If
    End Sub

    Private Sub detectCOM_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles detectCOM.Tick
        Try
            btnConnect.Text = "Trying " & comPorts(comIndex).ToString & "..."
            SerialPort1.PortName = comPorts(comIndex).ToString
            ' Open throws while the previous attempt's port is still open, so ticks before swCOM
            ' fires fall into the Catch. A port that won't open is left to swCOM, which moves on.
            SerialPort1.Open()
            ' Holds the UI thread 200 ms between opening the port and sending the "GP" probe.
            Thread.Sleep(200)
            SendSerialData("GP")
            ' swCOM bounds how long this port has to answer before it is closed and the next one
            ' is tried.
            swCOM.Start()
        Catch
            If Not SerialPort1.IsOpen Then swCOM.Start()
        End Try
    End Sub

    Private Sub swCOM_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles swCOM.Tick
        ' Stopped first so each expiry handles one port; after the last port detection ends,
        ' otherwise the next detectCOM tick tries the new comIndex.
        swCOM.Stop()
        SerialPort1.Close()
        If comIndex <> comPorts.Count - 1 Then
            comIndex += 1
        Else
            detectCOM.Stop()
            btnConnect.Text = "Failed. Retry Connection."
            btnConnect.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds "month/day/year/time" with the am/pm marker turned into ":1." or ":0."; a local
    ''' 10:15:30 AM on month 3, day 7 gives "3/7/", the year, then "/10:15:30:1.".
    ''' </summary>
    Private Function getTimeDateFromBrowser() As String
        Dim getTime As String = ""
        Dim getDate As String = ""

        ' The page fields are read only when a request succeeds and the page holds them; otherwise
        ' the local clock is used.
        If CheckForInternetConnection() AndAlso WebBrowser1.Document IsNot Nothing AndAlso _
            WebBrowser1.Document.GetElementById("dd") IsNot Nothing AndAlso WebBrowser1.Document.GetElementById("twd") IsNot Nothing Then
            getDate = WebBrowser1.Document.GetElementById("dd").InnerText
            ' The page text must match the invariant-culture pattern "dddd, MMMM d, yyyy", such as
            ' a weekday, "March 7, " and the year.
            Dim dt As Date = Date.ParseExact(getDate, "dddd, MMMM d, yyyy", CultureInfo.InvariantCulture)
            getDate = dt.Month & "/" & dt.Day & "/" & dt.Year
            getTime = WebBrowser1.Document.GetElementById("twd").InnerText
            ' The page's time must end in lowercase "am" or "pm" to be rewritten; Replace changes
            ' every occurrence, not just the ending.
            If getTime.EndsWith("am") Then
                getTime = getTime.Replace("am", ":1.")
            ElseIf getTime.EndsWith("pm") Then
                getTime = getTime.Replace("pm", ":0.")
            End If
        Else
            Dim dt As Date = Date.Today
            getDate = dt.Month & "/" & dt.Day & "/" & dt.Year
            ' TimeOfDay is turned into text with the current culture; only a trailing " AM" or "
            ' PM" is rewritten, so a 24-hour format passes through unchanged.
            getTime = TimeOfDay
            If getTime.EndsWith(" AM") Then
                getTime = getTime.Replace(" AM", ":1.")
            ElseIf getTime.EndsWith(" PM") Then
                getTime = getTime.Replace(" PM", ":0.")
            End If
        End If
        Return getDate & "/" & getTime
    End Function

    ''' <summary>
    ''' True only if a read stream to the web page opens; any exception gives False. Each clock send
    ''' makes this request once.
    ''' </summary>
    Public Function CheckForInternetConnection() As Boolean
        Try
            Using client = New WebClient()
                Using stream = client.OpenRead("http://www.google.com")
                    Return True
                End Using
            End Using
        Catch
            Return False
        End Try
    End Function

    Private Sub btnAddDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDevice.Click
        ' The dialog opens only with a name entered; an empty box keeps focus there instead.
        If Not txtDevName.Text = "" Then
            addDevice.ShowDialog()
        Else
            MsgBox("Please enter a name for your appliance.")
            txtDevName.Focus()
        End If
    End Sub

    Private Sub txtDevName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDevName.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not txtDevName.Text = "" Then
                addDevice.ShowDialog()
            Else
                MsgBox("Please enter a name for your appliance.")
                txtDevName.Focus()
            End If
        End If
    End Sub

    Private Sub btnMoveUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveUp.Click
        Dim lastSelectedIndex As Integer
        Try
            If lstDevices.SelectedIndex > 0 Then
                ' The copy is inserted before the previous item, then the original is removed. With
                ' item 2 of 5 selected, the copy goes to 1, and the original now sits at 3.
                lastSelectedIndex = lstDevices.SelectedIndex - 1
                lstDevices.Items.Insert(lastSelectedIndex, lstDevices.SelectedItem)
                lstDevices.Items.RemoveAt(lastSelectedIndex + 2)
                lstDevices.SelectedIndex = lastSelectedIndex
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' With item 2 of 5 selected, the copy goes in at 4 and the original is removed from 2, so the
    ''' copy lands at 3 and is selected; the bound stops the last item from moving.
    ''' </summary>
    Private Sub btnMoveDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveDown.Click
        Dim lastSelectedIndex As Integer
        Try
            If lstDevices.SelectedIndex < lstDevices.Items.Count - 1 Then
                lastSelectedIndex = lstDevices.SelectedIndex + 2
                lstDevices.Items.Insert(lastSelectedIndex, lstDevices.SelectedItem)
                lstDevices.Items.RemoveAt(lstDevices.SelectedIndex)
                lstDevices.SelectedIndex = lastSelectedIndex - 1
            End If
        Catch
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' Each appliance goes out as "d" followed by its "name,tag" line, in list order.
        Dim tmpstring As String
        For Each tmpstring In lstDevices.Items
            SendSerialData("d" & tmpstring)
        Next
    End Sub

    Private Sub btnDelDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelDevice.Click
        Try
            lstDevices.Items.Remove(lstDevices.SelectedItem)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Called with True once the handshake succeeds and False after the port closes.
    ''' </summary>
    Private Sub configEnabled(ByVal isEnabled As Boolean)
        If isEnabled Then
            txtDevName.Enabled = True
            btnAddDevice.Enabled = True
            btnDelDevice.Enabled = True
            btnMoveUp.Enabled = True
            btnMoveDown.Enabled = True
            btnSave.Enabled = True
            Label2.Enabled = True
            Label1.Enabled = True
            txtNotify.Enabled = True
            btnSendNot.Enabled = True
        Else
            txtDevName.Enabled = False
            btnAddDevice.Enabled = False
            btnDelDevice.Enabled = False
            btnMoveUp.Enabled = False
            btnMoveDown.Enabled = False
            btnSave.Enabled = False
            Label2.Enabled = False
            Label1.Enabled = False
            txtNotify.Enabled = False
            btnSendNot.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Stopped on its first tick, so the date and time go out once per handshake, after "t".
    ''' </summary>
    Private Sub setClock_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles setClock.Tick
        setClock.Stop()
        SendSerialData(getTimeDateFromBrowser)
    End Sub

    Private Sub txtNotify_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNotify.KeyDown
        If e.KeyCode = Keys.Enter Then
            If Not txtNotify.Text = "" Then
                ' Notifications use the "n" prefix, the same as btnSendNot; the box is cleared
                ' after sending.
                SendSerialData("n" & txtNotify.Text)
                txtNotify.Clear()
            Else
                MsgBox("Please enter notification text.")
                txtNotify.Focus()
            End If
        End If
    End Sub

    Private Sub btnSendNot_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSendNot.Click
        If Not txtNotify.Text = "" Then
            SendSerialData("n" & txtNotify.Text)
            txtNotify.Clear()
        Else
            MsgBox("Please enter notification text.")
            txtNotify.Focus()
        End If
    End Sub
End Class
