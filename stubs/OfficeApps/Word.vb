' Stand-in for Word's automation object ("Word.Application"), which can't be had here: only the
' members the program calls. It opens a .docx or a flat XML file (Word 2007's single-file form of
' the package) and saves either: FileFormat 19 writes the flat XML, with each XML part inline, and
' 12 writes a .docx.

Namespace Word

    <ProgId("Word.Application")>
    Public Class Application
        Public Property Visible As Object
        Public Property DisplayAlerts As Object
        Public ReadOnly Property Documents As New Documents()

        ''' <summary>The document opened last and not closed yet.</summary>
        Public ReadOnly Property ActiveDocument As Document
            Get
                Return Documents.LastOrDefault()
            End Get
        End Property

        Public Sub Quit()
            Documents.Clear()
        End Sub
    End Class

    Public Class Documents
        Inherits OneBasedList(Of Document)

        Public Function Open(ByVal FileName As String) As Document
            Dim document As New Document(Me, FileName)
            Add(document)
            Return document
        End Function
    End Class

    Public Class Document
        Private Shared ReadOnly Pkg As XNamespace = "http://schemas.microsoft.com/office/2006/xmlPackage"
        Private Shared ReadOnly Types As XNamespace = "http://schemas.openxmlformats.org/package/2006/content-types"
        Private ReadOnly Owner As Documents
        ''' <summary>The package's parts: name, content type and data.</summary>
        Private ReadOnly Parts As New List(Of Tuple(Of String, String, Byte()))

        Friend Sub New(ByVal owner As Documents, ByVal fileName As String)
            Me.Owner = owner
            Dim data = File.ReadAllBytes(fileName)
            If data.Length > 1 AndAlso data(0) = AscW("P"c) AndAlso data(1) = AscW("K"c) Then
                Using zip As New Compression.ZipArchive(New MemoryStream(data))
                    Dim typesPart = XDocument.Load(zip.GetEntry("[Content_Types].xml").Open()).Root
                    For Each entry In zip.Entries.Where(Function(e) e.FullName <> "[Content_Types].xml" AndAlso Not e.FullName.EndsWith("/"))
                        Dim type = If(If(typesPart.Elements(Types + "Override").FirstOrDefault(Function(o) o.@PartName = "/" & entry.FullName)?.@ContentType,
                                      typesPart.Elements(Types + "Default").FirstOrDefault(Function(d) String.Equals(d.@Extension, Path.GetExtension(entry.FullName).TrimStart("."c), StringComparison.OrdinalIgnoreCase))?.@ContentType), "application/octet-stream")
                        Using part As New MemoryStream()
                            entry.Open().CopyTo(part)
                            Parts.Add(Tuple.Create(entry.FullName, type, part.ToArray()))
                        End Using
                    Next
                End Using
            Else
                For Each part In XDocument.Load(New MemoryStream(data)).Root.Elements(Pkg + "part")
                    Dim xml = part.Element(Pkg + "xmlData")
                    Parts.Add(Tuple.Create(part.Attribute(Pkg + "name").Value.TrimStart("/"c), part.Attribute(Pkg + "contentType").Value,
                                           If(xml Is Nothing, Convert.FromBase64String(part.Element(Pkg + "binaryData").Value), Bytes(xml.Elements().Single()))))
                Next
            End If
        End Sub

        Private Shared Function Bytes(ByVal root As XElement) As Byte()
            Using data As New MemoryStream()
                Dim document As New XDocument(New XDeclaration("1.0", "UTF-8", "yes"), root)
                document.Save(data, SaveOptions.DisableFormatting)
                Return data.ToArray()
            End Using
        End Function

        Private Shared Function IsXml(ByVal contentType As String) As Boolean
            Return contentType.EndsWith("xml")
        End Function

        ''' <summary>
        ''' Only FileName and FileFormat are used. Password, WritePassword, LockComments,
        ''' ReadOnlyRecommended, EmbedTrueTypeFonts and the other options are ignored, though Word
        ''' applies them. Formats Word can write, such as its binary .doc or PDF, throw
        ''' NotSupportedException here.
        ''' </summary>
        Public Sub SaveAs(ByVal FileName As String, Optional ByVal FileFormat As Integer = 12, Optional ByVal LockComments As Boolean = False,
                          Optional ByVal Password As String = "", Optional ByVal AddToRecentFiles As Boolean = True,
                          Optional ByVal WritePassword As String = "", Optional ByVal ReadOnlyRecommended As Boolean = False,
                          Optional ByVal EmbedTrueTypeFonts As Boolean = False, Optional ByVal SaveNativePictureFormat As Boolean = False,
                          Optional ByVal SaveFormsData As Boolean = False, Optional ByVal SaveAsAOCELetter As Boolean = False)
            Select Case FileFormat
                Case 12
                    Using zip As New Compression.ZipArchive(New FileStream(FileName, FileMode.Create), Compression.ZipArchiveMode.Create)
                        Dim typesPart = New XElement(Types + "Types", New XElement(Types + "Default", New XAttribute("Extension", "xml"), New XAttribute("ContentType", "application/xml")),
                                                     Parts.Select(Function(p) New XElement(Types + "Override", New XAttribute("PartName", "/" & p.Item1), New XAttribute("ContentType", p.Item2))))
                        For Each part In {Tuple.Create("[Content_Types].xml", "", Bytes(typesPart))}.Concat(Parts)
                            Using data = zip.CreateEntry(part.Item1).Open()
                                data.Write(part.Item3, 0, part.Item3.Length)
                            End Using
                        Next
                    End Using
                Case 19
                    Dim package As New XElement(Pkg + "package", New XAttribute(XNamespace.Xmlns + "pkg", Pkg.NamespaceName),
                        Parts.Select(Function(p) New XElement(Pkg + "part", New XAttribute(Pkg + "name", "/" & p.Item1), New XAttribute(Pkg + "contentType", p.Item2),
                            If(IsXml(p.Item2), New XElement(Pkg + "xmlData", XElement.Load(New MemoryStream(p.Item3), LoadOptions.PreserveWhitespace)),
                                               New XElement(Pkg + "binaryData", Convert.ToBase64String(p.Item3))))))
                    Using data As New FileStream(FileName, FileMode.Create)
                        Dim document As New XDocument(New XDeclaration("1.0", "UTF-8", "yes"), New XProcessingInstruction("mso-application", "progid=""Word.Document"""), package)
                        document.Save(data, SaveOptions.DisableFormatting)
                    End Using
                Case Else
                    Throw New NotSupportedException("File format " & FileFormat & " is not supported")
            End Select
        End Sub

        ''' <summary>
        ''' SaveChanges is ignored and nothing is written, while in Word wdSaveChanges saves the
        ''' document before it closes.
        ''' </summary>
        Public Sub Close(Optional ByVal SaveChanges As Object = Nothing)
            Owner.Remove(Me)
        End Sub
    End Class

End Namespace
