' Stand-in for PowerPoint's automation object ("Powerpoint.Application"), which can't be had
' here: only the members the program calls. It reads and writes real .pptx files (a zip of XML
' parts); a binary .ppt is not read.

Namespace PowerPoint

    <ProgId("Powerpoint.Application")>
    Public Class Application
        ''' <summary>Office 2007, whose .pptx and .docx formats the stand-ins handle.</summary>
        Public ReadOnly Property Version As String = "12.0"
        Public Property Visible As Object
        Public Property WindowState As Integer
        Public ReadOnly Property ActiveWindow As New DocumentWindow()
        ''' <summary>PowerPoint runs as one instance: every Application shares the presentations open in it.</summary>
        Private Shared ReadOnly Running As New Presentations()

        Public ReadOnly Property Presentations As Presentations
            Get
                Return Running
            End Get
        End Property

        ''' <summary>The presentation opened last and not closed yet.</summary>
        Public ReadOnly Property ActivePresentation As Presentation
            Get
                Return Presentations.LastOrDefault()
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here; PowerPoint's Activate brings its window to the front.
        ''' </summary>
        Public Sub Activate()
        End Sub

        Public Sub Quit()
            Presentations.Clear()
        End Sub
    End Class

    Public Class DocumentWindow
        Public Property ViewType As Integer
    End Class

    Public Class Presentations
        Inherits OneBasedList(Of Presentation)

        ''' <summary>
        ''' ReadOnly is ignored, while PowerPoint opens the file read-only when it is msoTrue.
        ''' </summary>
        Public Function Open(ByVal FileName As String, Optional ByVal [ReadOnly] As Object = Nothing) As Presentation
            Dim presentation As New Presentation(Me, FileName)
            Add(presentation)
            Return presentation
        End Function
    End Class

    Public Class Presentation
        Private ReadOnly Owner As Presentations
        ''' <summary>The package's parts, in their order in the zip.</summary>
        Private ReadOnly Parts As New List(Of KeyValuePair(Of String, Byte()))
        Public ReadOnly Property Slides As New OneBasedList(Of Slide)

        Friend Sub New(ByVal owner As Presentations, ByVal fileName As String)
            Me.Owner = owner
            Try
                Using zip As New Compression.ZipArchive(New MemoryStream(File.ReadAllBytes(fileName)))
                    For Each entry In zip.Entries
                        Using data As New MemoryStream()
                            entry.Open().CopyTo(data)
                            Parts.Add(New KeyValuePair(Of String, Byte())(entry.FullName, data.ToArray()))
                        End Using
                    Next
                End Using
            Catch ex As InvalidDataException
                Throw New IOException("'" & fileName & "' is not a .pptx presentation", ex)
            End Try
            Dim main = Target("", Part("_rels/.rels").Root.Elements().First(Function(r) r.@Type.EndsWith("/officeDocument")).@Target)
            Dim rels = Part(main.Insert(main.LastIndexOf("/") + 1, "_rels/") & ".rels").Root.Elements()
            For Each id In Part(main).Root.<p:sldIdLst>.<p:sldId>
                Dim name = Target(main, rels.First(Function(r) r.@Id = id.Attribute(XName.Get("id", "http://schemas.openxmlformats.org/officeDocument/2006/relationships")).Value).@Target)
                Slides.Add(New Slide(name, Part(name)))
            Next
        End Sub

        Private Function Part(ByVal name As String) As XDocument
            Using data As New MemoryStream(Parts.First(Function(e) e.Key = name).Value)
                Return XDocument.Load(data, LoadOptions.PreserveWhitespace)
            End Using
        End Function

        ''' <summary>The part a relationship of part source points at.</summary>
        Private Shared Function Target(ByVal source As String, ByVal relative As String) As String
            Return New Uri(New Uri("http://package/" & source), relative).AbsolutePath.TrimStart("/"c)
        End Function

        ''' <summary>Writes a whole copy of the package, with the slides as they are now.</summary>
        Public Sub SaveAs(ByVal Filename As String)
            Using zip As New Compression.ZipArchive(New FileStream(Filename, FileMode.Create), Compression.ZipArchiveMode.Create)
                For Each entry In Parts
                    Using data = zip.CreateEntry(entry.Key).Open()
                        Dim slide = Slides.FirstOrDefault(Function(s) s.Name = entry.Key)
                        If slide Is Nothing Then
                            data.Write(entry.Value, 0, entry.Value.Length)
                        Else
                            slide.Xml.Save(data, SaveOptions.DisableFormatting)
                        End If
                    End Using
                Next
            End Using
        End Sub

        Public Sub Close()
            Owner.Remove(Me)
        End Sub
    End Class

    Public Class Slide
        Friend ReadOnly Name As String
        Friend ReadOnly Xml As XDocument

        Friend Sub New(ByVal name As String, ByVal xml As XDocument)
            Me.Name = name
            Me.Xml = xml
        End Sub

        Public ReadOnly Property Shapes As OneBasedList(Of Shape)
            Get
                Return Shape.Within(Xml.Root.<p:cSld>.<p:spTree>.Single())
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here; in PowerPoint it selects the slide in the active window.
        ''' </summary>
        Public Sub [Select]()
        End Sub
    End Class

    Public Class Shape
        Private ReadOnly Element As XElement

        Friend Sub New(ByVal element As XElement)
            Me.Element = element
        End Sub

        ''' <summary>The shapes held in a shape tree or a group.</summary>
        Friend Shared Function Within(ByVal tree As XElement) As OneBasedList(Of Shape)
            Dim kinds = {"sp", "grpSp", "graphicFrame", "pic", "cxnSp"}
            Return New OneBasedList(Of Shape)(tree.Elements().Where(Function(e) e.Name.Namespace = GetXmlNamespace(p) AndAlso kinds.Contains(e.Name.LocalName)).Select(Function(e) New Shape(e)))
        End Function

        ''' <summary>A picture is msoPicture (13), a connector or chart -2: types ppt.vb doesn't handle.</summary>
        Public ReadOnly Property Type As Integer
            Get
                Select Case Element.Name.LocalName
                    Case "sp"
                        If Element.<p:nvSpPr>.<p:nvPr>.<p:ph>.Any() Then Return MsoShapeType.msoPlaceholder
                        If Element.<p:nvSpPr>.<p:cNvSpPr>.@txBox = "1" Then Return MsoShapeType.msoTextBox
                        Return MsoShapeType.msoAutoShape
                    Case "tc"
                        Return MsoShapeType.msoTextBox
                    Case "grpSp"
                        Return MsoShapeType.msoGroup
                    Case "graphicFrame"
                        If Element.Descendants(GetXmlNamespace(a) + "tbl").Any() Then Return MsoShapeType.msoTable
                    Case "pic"
                        Return 13
                End Select
                Return -2
            End Get
        End Property

        Private ReadOnly Property Body As XElement
            Get
                Return If(Element.<p:txBody>.FirstOrDefault(), Element.<a:txBody>.FirstOrDefault())
            End Get
        End Property

        Public ReadOnly Property HasTextFrame As Boolean
            Get
                Return Body IsNot Nothing
            End Get
        End Property

        Public ReadOnly Property TextFrame As TextFrame
            Get
                Return New TextFrame(Body)
            End Get
        End Property

        Public ReadOnly Property Table As Table
            Get
                Return New Table(Element.Descendants(GetXmlNamespace(a) + "tbl").First())
            End Get
        End Property

        Public ReadOnly Property GroupItems As OneBasedList(Of Shape)
            Get
                Return Within(Element)
            End Get
        End Property

        ''' <summary>
        ''' Does nothing here; in PowerPoint it selects the shape on its slide.
        ''' </summary>
        Public Sub [Select]()
        End Sub
    End Class

    Public Class Table
        Private ReadOnly Element As XElement

        Friend Sub New(ByVal element As XElement)
            Me.Element = element
        End Sub

        ''' <summary>
        ''' Rows and Columns are Lists indexed from 0, so Rows(1) is the second row here, while
        ''' PowerPoint's collections count from 1; only Count agrees.
        ''' </summary>
        Public ReadOnly Property Rows As List(Of XElement)
            Get
                Return Element.<a:tr>.ToList()
            End Get
        End Property

        Public ReadOnly Property Columns As List(Of XElement)
            Get
                Return Element.<a:tblGrid>.<a:gridCol>.ToList()
            End Get
        End Property

        Public Function Cell(ByVal Row As Integer, ByVal Column As Integer) As Cell
            Return New Cell(New Shape(Element.<a:tr>(Row - 1).<a:tc>(Column - 1)))
        End Function
    End Class

    Public Class Cell
        Public ReadOnly Property Shape As Shape

        Friend Sub New(ByVal shape As Shape)
            Me.Shape = shape
        End Sub
    End Class

    Public Class TextFrame
        Public ReadOnly Property TextRange As TextRange

        Friend Sub New(ByVal body As XElement)
            TextRange = New TextRange(body, 0, body.<a:p>.Count())
        End Sub
    End Class

    ''' <summary>
    ''' Whole paragraphs (a:p) of a text body. Paragraphs are joined by Chr(13) and a line break (a:br)
    ''' reads as Chr(11).
    ''' </summary>
    Public Class TextRange
        Private ReadOnly Body As XElement
        Private ReadOnly First As Integer
        Private Length As Integer

        Friend Sub New(ByVal body As XElement, ByVal first As Integer, ByVal length As Integer)
            Me.Body = body
            Me.First = first
            Me.Length = length
        End Sub

        Private ReadOnly Property Items As List(Of XElement)
            Get
                Return Body.<a:p>.Skip(First).Take(Length).ToList()
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return Length
            End Get
        End Property

        ''' <summary>Without arguments the whole range; else Length paragraphs from Start (from 1).</summary>
        Public Function Paragraphs(Optional ByVal Start As Integer = -1, Optional ByVal Length As Integer = -1) As TextRange
            ' With Start given and Length left out, Length is -1, so Math.Min gives -1 and
            ' Math.Max gives 0. Paragraphs(2) is then an empty range, whereas PowerPoint returns
            ' one paragraph when Length is omitted.
            If Start < 1 Then Return Me
            Return New TextRange(Body, First + Start - 1, Math.Max(0, Math.Min(Length, Me.Length - Start + 1)))
        End Function

        ''' <summary>Set, it replaces the runs of the range, a paragraph a line, keeping the first run's formatting.</summary>
        Public Property Text As String
            Get
                Return String.Join(vbCr, Items.Select(AddressOf TextOf))
            End Get
            Set(ByVal value As String)
                Dim lines = If(value, "").Replace(vbCrLf, vbCr).Split(CChar(vbCr))
                Dim paragraphs = Items
                For i = 0 To lines.Length - 1
                    If i >= paragraphs.Count Then
                        Dim copy As New XElement(paragraphs.Last())
                        paragraphs.Last().AddAfterSelf(copy)
                        paragraphs.Add(copy)
                    End If
                    SetText(paragraphs(i), lines(i))
                Next
                For Each extra In paragraphs.Skip(lines.Length)
                    extra.Remove()
                Next
                Length = lines.Length
            End Set
        End Property

        ''' <summary>Replaces the first occurrence of FindWhat in the range; Nothing when there is none.</summary>
        Public Function Replace(ByVal FindWhat As String, ByVal ReplaceWhat As String) As TextRange
            For Each paragraph In Items
                Dim current = TextOf(paragraph)
                ' Matching is ordinal and so case-sensitive, while PowerPoint's Replace ignores
                ' case unless MatchCase is set. A match is only found inside one paragraph, and
                ' the whole range is returned rather than a range of just the changed text.
                Dim at = current.IndexOf(FindWhat, StringComparison.Ordinal)
                If FindWhat <> "" AndAlso at >= 0 Then
                    SetText(paragraph, current.Substring(0, at) & ReplaceWhat & current.Substring(at + FindWhat.Length))
                    Return Me
                End If
            Next
            Return Nothing
        End Function

        Private Shared Function TextOf(ByVal paragraph As XElement) As String
            Return String.Concat(paragraph.Elements().Select(Function(e) If(e.Name = GetXmlNamespace(a) + "br", Chr(11), e.<a:t>.Value)))
        End Function

        Private Shared Sub SetText(ByVal paragraph As XElement, ByVal text As String)
            Dim format = paragraph.<a:r>.<a:rPr>.FirstOrDefault()
            paragraph.Elements().Where(Function(e) {"r", "br", "fld"}.Contains(e.Name.LocalName)).Remove()
            Dim runs As New List(Of XElement)
            Dim drawing = GetXmlNamespace(a)
            Dim pieces = text.Split(Chr(11))
            For i = 0 To pieces.Length - 1
                If i > 0 Then runs.Add(New XElement(drawing + "br", If(format Is Nothing, Nothing, New XElement(format))))
                If pieces(i) <> "" Then runs.Add(New XElement(drawing + "r", If(format Is Nothing, Nothing, New XElement(format)), New XElement(drawing + "t", pieces(i))))
            Next
            Dim ending = paragraph.<a:endParaRPr>.FirstOrDefault()
            If ending Is Nothing Then paragraph.Add(runs) Else ending.AddBeforeSelf(runs)
        End Sub
    End Class

End Namespace
