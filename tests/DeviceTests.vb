' Adding, moving, deleting and applying appliances, through Form1's default instance and the add-device dialog.
<Collection("Rig")>
Public Class DeviceTests

    ''' <summary>
    ''' Joins the list entries with "|" so that the order can be checked with a single string
    ''' comparison.
    ''' </summary>
    Private Shared Function Items(ByVal form As Form1) As String
        Return String.Join("|", form.lstDevices.Items.Cast(Of String)())
    End Function

    ''' <summary>
    ''' Gives a connected form whose list holds "A,1", "B,2" and "C,3" in that order.
    ''' </summary>
    Private Shared Function WithThreeDevices() As Form1
        Dim form = Connect()
        AddDevice(form, "A", "1")
        AddDevice(form, "B", "2")
        AddDevice(form, "C", "3")
        Return form
    End Function

    <Fact>
    Public Sub AddDeviceListsNameAndScannedTag()
        RunOnUi(Sub()
                    Dim form = Connect()
                    ' The tag arrives in one piece, and the dialog's tag box shows it unchanged.
                    Assert.Equal("04A1B2C3", AddDevice(form, "Kettle", "04A1B2C3"))
                    Assert.Equal("", form.txtDevName.Text)
                    Assert.False(Global.TaldaFen.My.MyProject.Forms.addDevice.Visible)
                    ' The tag arrives as "0455" with no line end, then "EE01" with one, and the
                    ' dialog shows the two pieces joined as "0455EE01".
                    Assert.Equal("0455EE01", AddDevice(form, "Toaster", "0455", "EE01"))
                    Assert.Equal("Kettle,04A1B2C3|Toaster,0455EE01", Items(form))
                End Sub)
    End Sub

    <Fact>
    Public Sub AddDeviceWithoutNameOpensNoDialog()
        RunOnUi(Sub()
                    Dim form = Connect()
                    Assert.Equal("Please enter a name for your appliance.", MessageOf(AddressOf form.btnAddDevice.PerformClick))
                    Assert.False(Global.TaldaFen.My.MyProject.Forms.addDevice.Visible)
                    Assert.Empty(form.lstDevices.Items)
                End Sub)
    End Sub

    <Fact>
    Public Sub MoveUpAndDownReorderDevices()
        RunOnUi(Sub()
                    Dim form = WithThreeDevices()
                    ' Moving C up from index 2 turns A,B,C into A,C,B, and the selection follows
                    ' C.
                    form.lstDevices.SelectedIndex = 2
                    form.btnMoveUp.PerformClick()
                    Assert.Equal("A,1|C,3|B,2", Items(form))
                    Assert.Equal("C,3", form.lstDevices.SelectedItem)
                    form.lstDevices.SelectedIndex = 0
                    form.btnMoveDown.PerformClick()
                    Assert.Equal("C,3|A,1|B,2", Items(form))
                    Assert.Equal("A,1", form.lstDevices.SelectedItem)

                    ' Moving the first item up and the last item down leaves the order unchanged.
                    form.lstDevices.SelectedIndex = 0
                    form.btnMoveUp.PerformClick()
                    form.lstDevices.SelectedIndex = 2
                    form.btnMoveDown.PerformClick()
                    Assert.Equal("C,3|A,1|B,2", Items(form))
                End Sub)
    End Sub

    <Fact>
    Public Sub DeleteDeviceRemovesOnlyTheSelectedOne()
        RunOnUi(Sub()
                    Dim form = WithThreeDevices()
                    form.lstDevices.SelectedIndex = 1
                    form.btnDelDevice.PerformClick()
                    Assert.Equal("A,1|C,3", Items(form))
                End Sub)
    End Sub

    <Fact>
    Public Sub ApplySettingsSendsEachDeviceInListOrder()
        RunOnUi(Sub()
                    Dim form = WithThreeDevices()
                    ' Moving B to the top gives B,A,C, the order in which the base should receive
                    ' the entries.
                    form.lstDevices.SelectedIndex = 1
                    form.btnMoveUp.PerformClick()
                    form.btnSave.PerformClick()
                    ' Each entry is sent as "d" followed by its "name,tag" text, one line per
                    ' entry.
                    Assert.Equal("dB,2", BaseReads())
                    Assert.Equal("dA,1", BaseReads())
                    Assert.Equal("dC,3", BaseReads())
                    ' Nothing more arrives within half a second, so exactly three lines were sent.
                    Assert.Null(BaseReads(0.5))
                End Sub)
    End Sub
End Class
