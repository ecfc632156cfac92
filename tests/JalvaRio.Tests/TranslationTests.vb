''' <summary>
''' Calls the web translation directly, expecting the "____" line and the empty line back unchanged
''' between translated lines.
''' </summary>
Public Class TranslationTests
    <Fact>
    Public Sub WebTranslationKeepsSeparatorAndEmptyLines()
        Started()
        Dim text = String.Join(vbCrLf, "Hello world", "____", "", "The good cat")
        Assert.Equal(String.Join(vbCrLf, "Bonjour monde", "____", "", "Le bon chat"), JalvaRio.MyTranslate.GoogleTranslation(text, "en", "fr"))
    End Sub
End Class
