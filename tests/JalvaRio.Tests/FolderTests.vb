''' <summary>
''' Checks translating a whole folder: each file gets an fr_ copy, files already starting with fr_
''' are skipped, and an empty or missing folder yields one message.
''' </summary>
Public Class FolderTests
    <Fact>
    Public Sub TranslatesEachFileButThoseAlreadyTranslated()
        Dim folder = NewFolder()
        Pptx(folder)
        Docx(folder)
        Pptx(folder, "fr_done.pptx")
        Started()
        Assert.Empty(Translate(folder & "\"))
        Assert.True(File.Exists(Path.Combine(folder, "fr_slides.pptx")))
        Assert.True(File.Exists(Path.Combine(folder, "fr_letter.docx")))
        Assert.False(File.Exists(Path.Combine(folder, "fr_fr_done.pptx")))
        ' The log lists letter.docx before slides.pptx even though slides.pptx was written first.
        Assert.Equal({"letter.docx OK", "slides.pptx OK"}, Log())
    End Sub

    <Fact>
    Public Sub SaysWhenTheFolderIsEmptyOrMissing()
        Dim folder = NewFolder()
        Started()
        Assert.Equal({"No file to Translate in this Directory"}, Translate(folder & "\"))
        Assert.StartsWith("Invalid Directory", Translate(Path.Combine(folder, "none") & "\").Single())
    End Sub
End Class
