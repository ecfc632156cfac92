''' <summary>
''' Checks Word translation: each w:t run is translated on its own, shown as a grid row, written to
''' the fr_ copy, and can be edited and written back through Button6.
''' </summary>
Public Class WordTests
    <Fact>
    Public Sub TranslatesEveryRunKeepingItsSpaces()
        Dim folder = NewFolder()
        Started()
        Assert.Empty(Translate(Docx(folder)))
        ' The bold "world" stays a separate run, and the trailing space survives translation.
        Assert.Equal({"Bon matin ", "monde", "Le rouge maison et le grand chat"}, Texts(Path.Combine(folder, "fr_letter.docx")))
        Assert.Equal({({"Good morning ", "Bon matin "}), ({"world", "monde"}), ({"The red house and the big cat", "Le rouge maison et le grand chat"})}, Grid())
        Assert.Equal({"letter.docx OK"}, Log())
    End Sub

    <Fact>
    Public Sub RunsWithNoDisplayedTextFirstInABatchKeepTheirPlace()
        Dim folder = NewFolder()
        Started()
        ' 401 runs in all: a dash, two words, 397 "cat" runs and a closing dash.
        Dim source = Package(Path.Combine(folder, "dash.docx"), "word/document.xml",
                             <w:document><w:body><w:p>
                                 <w:r><w:t>–</w:t></w:r><w:r><w:t>Good morning</w:t></w:r><w:r><w:t>world</w:t></w:r>
                                 <%= From t In Enumerable.Repeat("cat", 397).Concat({"–"}) Select <w:r><w:t><%= t %></w:t></w:r> %>
                             </w:p></w:body></w:document>)
        Assert.Empty(Translate(source))
        ' Skipping the leading dash, runs two and three must come back translated in place.
        Assert.Equal({"Bon matin", "monde"}, Texts(Path.Combine(folder, "fr_dash.docx")).Skip(1).Take(2))
        Assert.Equal({"dash.docx OK"}, Log())
    End Sub

    <Fact>
    Public Sub ImproveWritesTheEditedTranslation()
        Dim folder = NewFolder()
        Dim main = Started()
        Translate(Docx(folder))
        ' Item(1, 1) is the translation cell of the second row, "world".
        main.DataGridView1.Item(1, 1).Value = "terre"
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button6)))
        Assert.Equal({"Bon matin ", "terre", "Le rouge maison et le grand chat"}, Texts(Path.Combine(folder, "fr_letter.docx")))
    End Sub

    <Fact>
    Public Sub OpenButtonsOpenTheSourceAndItsTranslation()
        Dim source = Docx(NewFolder())
        Dim main = Started()
        main.TextBox1.Text = source
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button5)))
        ' Button3 gives one message before translation and none after it.
        Assert.Single(MessagesOf(Sub() ClickOn(main.Button3)))
        Translate(source)
        Assert.Empty(MessagesOf(Sub() ClickOn(main.Button3)))
    End Sub
End Class
