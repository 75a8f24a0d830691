Public Class addDevice

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' The appliance name from the main window and the scanned tag are stored as "name,tag".
        Form1.lstDevices.Items.Add(Form1.txtDevName.Text & "," & txtRFID.Text)
        Form1.txtDevName.Clear()
        txtRFID.Clear()
        Me.Close()
    End Sub
End Class
