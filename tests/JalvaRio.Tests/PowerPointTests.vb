''' <summary>
''' Checks PowerPoint translation end to end through the main window: a sample presentation is
''' written, Translate presses the button, and each test reads back the output file's text runs, the
''' grid rows, the log and the result light. Edits made in the grid are written back through
''' Button6, and the open, cancel and refusal paths are checked on the same window.
''' </summary>
Public Class PowerPointTests
    ''' <summary>
    ''' Runs of fr_slides.pptx in slide order: the title, the text box's three paragraphs with its
    ''' empty one kept, the four table cells row by row, then the two grouped shapes.
    ''' </summary>
    Private ReadOnly Translated As String() = {"Bon matin", "Le rouge maison", "", "Le grand chat", "titre", "prix", "livre", "petit", "bonjour monde", "blanc chien"}

    <Fact>
    Public Sub TranslatesEveryKindOfShape()
        Dim folder = NewFolder()
        Started()
        Assert.Empty(Translate(Pptx(folder)))
        Assert.Equal(Translated, Texts(Path.Combine(folder, "fr_slides.pptx")))
        Assert.Contains({"The red house", "Le rouge maison"}, Grid())
        Assert.Contains({"book", "livre"}, Grid())
        ' Ten runs give nine rows, since the empty paragraph has no row.
        Assert.Equal(9, Grid().Count)
        Assert.Equal({"slides.pptx OK"}, Log())
        Assert.Equal(Drawing.Color.Green.ToArgb(), Light().ToArgb())
    End Sub

    <Fact>
    Public Sub ParagraphsOfTheFirstShapeKeepTheirOrderInTheGridAndOnImprove()
        Dim folder = NewFolder()
        Dim main = Started()
        Translate(OneSlide(Path.Combine(folder, "first.pptx"), TextBox("The red house", "The big cat")))
        Assert.Equal({({"The red house", "Le rouge maison"}), ({"The big cat", "Le grand chat"})}, Grid())
        main.DataGridView1.Item(1, 1).Value = "Le petit chat"
        ' Item(1, 1) is the translation of the second paragraph, so only that paragraph must
        ' change in fr_first.pptx.
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button6)))
        Assert.Equal({"Le rouge maison", "Le petit chat"}, Texts(Path.Combine(folder, "fr_first.pptx")))
    End Sub

    <Fact>
    Public Sub ShapesAfterAFullBlockKeepTheirTranslations()
        Dim folder = NewFolder()
        Started()
        ' Blocks of 399 shapes: the third holds only an empty text box.
        Dim shapes = Enumerable.Range(1, 798).Select(Function(n) "cat " & n).Concat({""}).Select(Function(t) TextBox(t)).ToArray()
        Assert.Empty(Translate(OneSlide(Path.Combine(folder, "many.pptx"), shapes)))
        ' The 798 shapes fill two blocks of 399; the expected rows and runs hold all of them, and
        ' the empty box in the third block adds none.
        Assert.Equal(Enumerable.Range(1, 798).Select(Function(n) {"cat " & n, "chat " & n}), Grid())
        Assert.Equal(Enumerable.Range(1, 798).Select(Function(n) "chat " & n), Texts(Path.Combine(folder, "fr_many.pptx")))
        Assert.Equal({"many.pptx OK"}, Log())
    End Sub

    <Fact>
    Public Sub ImproveWritesTheEditedTranslation()
        Dim folder = NewFolder()
        Dim main = Started()
        Translate(Pptx(folder))
        main.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells(0).Value) = "hello world").Cells(1).Value = "salut monde"
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button6)))
        Dim texts = Samples.Texts(Path.Combine(folder, "fr_slides.pptx"))
        Assert.Contains("salut monde", texts)
        Assert.Contains("Le rouge maison", texts)
        Assert.DoesNotContain("bonjour monde", texts)
    End Sub

    <Fact>
    Public Sub OpenButtonsOpenTheSourceAndItsTranslation()
        Dim source = Pptx(NewFolder())
        Dim main = Started()
        main.TextBox1.Text = source
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button5)))
        ' Button5 opens the source quietly, while Button3 gives one message before any translation
        ' exists.
        Assert.Single(MessagesOf(Sub() ClickOn(main.Button3)))
        Translate(source)
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button3)))
        Dim opened = CreateObject("Powerpoint.Application").ActivePresentation
        Assert.NotNull(opened)
        ' The user closes the window (raised as for a locked window too).
        GetType(Form).GetMethod("OnFormClosing", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(main, {New FormClosingEventArgs(CloseReason.UserClosing, False)})
        ' After the close, the presentation opened by Button3 must still be the active one.
        Assert.Same(opened, CreateObject("Powerpoint.Application").ActivePresentation)
        main.TextBox1.Text = "a.pp"
        Assert.StartsWith("No File to open !!", MessagesOf(Sub() ClickOn(main.Button3)).Single())
        Assert.StartsWith("No File to open !!", MessagesOf(Sub() ClickOn(main.Button5)).Single())
    End Sub

    <Fact>
    Public Sub RefusesSameLanguagesMissingFileAndBinaryPresentation()
        Dim folder = NewFolder()
        Started()
        ' With equal languages, nothing is written and nothing is logged.
        Assert.StartsWith("Select different languages", Translate(Pptx(folder), "fr", "fr").Single())
        Assert.False(File.Exists(Path.Combine(folder, "fr_slides.pptx")))
        Assert.Empty(Log())
        Dim missing = Path.Combine(folder, "missing.pptx")
        ' The message carries the full path, and the file is logged as KO.
        Assert.StartsWith("File '" & missing & "' Not Found", Translate(missing).Single())
        Assert.Equal({"missing.pptx KO"}, Log())
        Dim binary = Path.Combine(folder, "old.ppt")
        File.WriteAllBytes(binary, {208, 207, 17, 224, 161, 177, 26, 225})
        ' The few raw bytes under a .ppt name yield one message, a KO log row and a red light.
        Assert.Single(Translate(binary))
        Assert.Equal({"old.ppt KO"}, Log())
        Assert.Equal(Drawing.Color.Red.ToArgb(), Light().ToArgb())
    End Sub

    <Fact>
    Public Sub CancelDuringARunStopsIt()
        Dim folder = NewFolder()
        Dim main = Started()
        ' The handler presses Button2 once the status shows a "Step 1" text, mid run; no message,
        ' no output and no log row are expected.
        AddHandler main.StatusLabel.TextChanged, Sub() If main.StatusLabel.Text.StartsWith("Step 1") Then ClickOn(main.Button2)
        Assert.Empty(Translate(Pptx(folder)))
        Assert.Equal("Canceled...", main.StatusLabel.Text)
        Assert.False(File.Exists(Path.Combine(folder, "fr_slides.pptx")))
        Assert.Empty(Log())
    End Sub
End Class
