Public NotInheritable Class AboutBox1

    Private Sub AboutBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim title As String
        ' Set form's caption with application's title or file name
        If My.Application.Info.Title <> "" Then
            title = My.Application.Info.Title
            ' Only a value of 1 marks the demo edition, and the file-name fallback below never
            ' gets the "Demo: " prefix.
            If My.Forms.InitForm.DEMO_VERSION = 1 Then
                title = "Demo: " & title
            End If
        Else
            ' The assembly name, less whatever follows its last dot as for a file's extension.
            title = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("À propos de {0}", title)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        If My.Forms.InitForm.DEMO_VERSION = 1 Then
            Me.LabelVersion.Text = "Demo: " & String.Format("Version {0}", My.Application.Info.Version.ToString)
        Else
            Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        End If
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        Me.TextBoxDescription.Text = My.Application.Info.Description
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        ' Esc also closes the form through CancelButton, and this click closes it when shown
        ' modelessly.
        Me.Close()
    End Sub

End Class
