' The modules reach the forms through their default instances, so the tests drive those same
' instances, one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Program
    Friend ReadOnly Property Forms As JalvaRio.My.MyProject.MyForms
        Get
            Return JalvaRio.My.MyProject.Forms
        End Get
    End Property

    ''' <summary>Shows a new main window as the program starts it, with message boxes kept off.</summary>
    Friend Function Started() As JalvaRio.InitForm
        Forms.InitForm.Dispose()
        Dim main = Forms.InitForm
        main.GInteractiveMode = False
        main.Show()
        Application.DoEvents()
        Return main
    End Function

    ''' <summary>Raises a button's click as a user's click would, whether its window is locked or not.</summary>
    Friend Sub ClickOn(ByVal b As Button)
        GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
        Application.DoEvents()
    End Sub
End Module

Friend Module Steps
    ''' <summary>The messages the program shows while action runs; each box is closed as a user would.</summary>
    Friend Function MessagesOf(ByVal action As Action) As List(Of String)
        Dim seen As New List(Of String)
        Dim timer As New Timer() With {.Interval = 20}
        AddHandler timer.Tick, Sub()
                                   For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                       seen.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                                       box.Close()
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return seen
    End Function

    ''' <summary>Picks the languages and the file in the main window, then presses Translate.</summary>
    Friend Function Translate(ByVal file As String, Optional ByVal fromLanguage As String = "en", Optional ByVal toLanguage As String = "fr") As List(Of String)
        Dim main = Forms.InitForm
        main.ListBoxFrom.SelectedItem = fromLanguage
        main.ListBoxTo.SelectedItem = toLanguage
        main.TextBox1.Text = file
        Return MessagesOf(Sub() ClickOn(main.Button4))
    End Function

    Friend Function NewFolder() As String
        Dim folder = Path.Combine(Path.GetTempPath(), "jalvario-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Friend Function Grid() As List(Of String())
        Return Forms.InitForm.DataGridView1.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible).Select(Function(r) {CStr(r.Cells(0).Value), CStr(r.Cells(1).Value)}).ToList()
    End Function

    Friend Function Log() As List(Of String)
        Return Forms.InitForm.ListLog.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text).ToList()
    End Function

    ''' <summary>The colour in the middle of the result light.</summary>
    Friend Function Light() As Drawing.Color
        Return CType(Forms.InitForm.PanelResult.BackgroundImage, Drawing.Bitmap).GetPixel(8, 8)
    End Function
End Module
