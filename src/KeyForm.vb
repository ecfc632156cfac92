''' <summary>
''' Checks an activation key typed here against one recomputed by MyDes from the licence number on
''' the License form and this machine's serial from GetPhysicalDriveSerialNumber, then unlocks
''' InitForm on a match. Cancelling or destroying the handle hides the dialog and re-enables
''' License.
''' </summary>
Public Class KeyForm
    Private Sub KeyForm_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
        Me.Visible = False
        License.Enabled = True
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Visible = False
        License.Enabled = True
    End Sub

    Private Sub Submit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Submit.Click
        Dim MyHostLicence As String = Nothing
        Dim MyHostLicence2 As String = Nothing
        Dim MyHostKey As String = Nothing
        Dim MyCalculHostKey As String = Nothing


        MyHostLicence2 = License.LicenceNumber.Text
        MyHostKey = Key.Text
        MyHostLicence = GetPhysicalDriveSerialNumber(0)
        MyCalculHostKey = MyDes(MyHostLicence2, MyHostLicence)
        If MyHostKey = MyCalculHostKey Then
            ' These are the values CheckSecurity reads at startup, so later runs repeat the same
            ' comparison without showing this dialog.
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TranslateWP", "License", MyHostLicence2)
            My.Computer.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TranslateWP", "Key", MyHostKey)
            Me.Visible = False
            License.Visible = False
            InitForm.Enabled = True
            InitForm.GFunction = True
        Else
            myWarningMsgBox("Invalid Key")
        End If
    End Sub

End Class
