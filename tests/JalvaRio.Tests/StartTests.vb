''' <summary>
''' Checks the state right after start: the language lists and defaults, the detected Office
''' version, the licence lock with its key check, and the about box text.
''' </summary>
Public Class StartTests
    ''' <summary>
    ''' Registry key whose License and Key values must stay absent after a refused key.
    ''' </summary>
    Private Const Store = "HKEY_LOCAL_MACHINE\SOFTWARE\TranslateWP"

    <Fact>
    Public Sub StartFillsTheLanguagesAndStaysLockedWithoutLicence()
        Dim open = CreateObject("Powerpoint.Application").Presentations
        ' A presentation the user already has open must survive the start of the program.
        Dim usersOwn = open.Open(Pptx(NewFolder()))
        Dim main = Started()
        Assert.True(open.Contains(usersOwn))
        usersOwn.Close()
        Assert.Equal({"en", "fr", "de", "es", "it"}, main.ListBoxFrom.Items.Cast(Of String)())
        Assert.Equal({"en", "fr", "de", "es", "it"}, main.ListBoxTo.Items.Cast(Of String)())
        Assert.Equal({"English", "French", "German", "Spanish", "Italian"}, main.LangagesToolStripMenuItem.DropDownItems.Cast(Of ToolStripItem)().Select(Function(i) i.Text))
        ' The lists start reversed from Translate's defaults: from fr, to en.
        Assert.Equal("fr", main.ListBoxFrom.SelectedItem)
        Assert.Equal("en", main.ListBoxTo.SelectedItem)
        Assert.Equal(12, main.GOfficeVersion)
        ' Without a licence the main window stays disabled and the License form is shown.
        Assert.False(main.Enabled)
        Assert.True(Forms.License.Visible)
    End Sub

    <Fact>
    Public Sub WrongKeyIsRefusedAndNothingIsStored()
        Dim main = Started()
        main.GInteractiveMode = True
        Forms.License.LicenceNumber.Text = "12345"
        Forms.KeyForm.Key.Text = "wrong"
        Forms.KeyForm.Show()
        ' A wrong key gives one "Invalid Key" message and leaves the window locked with GFunction
        ' off.
        Assert.StartsWith("Invalid Key", MessagesOf(Sub() ClickOn(Forms.KeyForm.Submit)).Single())
        Assert.Null(Microsoft.Win32.Registry.GetValue(Store, "License", Nothing))
        Assert.Null(Microsoft.Win32.Registry.GetValue(Store, "Key", Nothing))
        Assert.False(main.Enabled)
        Assert.False(main.GFunction)
        Assert.True(Forms.License.Visible)
    End Sub

    <Fact>
    Public Sub AboutBoxShowsTitleAndVersion()
        Started()
        Dim about = Forms.AboutBox1
        about.Show()
        Application.DoEvents()
        Assert.Equal("À propos de Word & Powerpoint Translation", about.Text)
        Assert.Equal("Version " & GetType(JalvaRio.InitForm).Assembly.GetName().Version.ToString(), about.LabelVersion.Text)
        about.Close()
    End Sub
End Class
