''' <summary>
''' The licence screen, shown with the main window disabled while no licence is stored. Submit
''' asks the licence server for the key of the number entered and hands it to KeyForm; Cancel, or
''' closing it, quits the program.
''' </summary>
Public Class License
    Private Sub License_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Application.Exit()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Application.Exit()
    End Sub

    Private Sub HostId_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HostId.Click
        MyGetHostId()
    End Sub

    Private Sub Submit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Submit.Click
        If InitForm.LICENCE_SERVER = 1 Then
            KeyForm.Key.Text = MyGetKey(LicenceNumber.Text, GetPhysicalDriveSerialNumber(0))
        End If
        Me.Enabled = False
        KeyForm.Visible = True
    End Sub

End Class
