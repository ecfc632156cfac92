Imports System.IO.Compression

''' <summary>Small Office files written by the tests, and the text read back from them.</summary>
Friend Module Samples
    ''' <summary>
    ''' Builds one p:sp whose id is always 2 and name always "s"; kind and properties go inside its
    ''' non-visual part, and each paragraph becomes one bold en-US run, an empty string giving an
    ''' empty run.
    ''' </summary>
    Private Function Shape(ByVal kind As XElement, ByVal properties As XElement, ByVal ParamArray paragraphs As String()) As XElement
        Return <p:sp><p:nvSpPr><p:cNvPr id="2" name="s"/><%= kind %><%= properties %></p:nvSpPr><p:spPr/>
                   <p:txBody><a:bodyPr/><%= From t In paragraphs Select <a:p><a:r><a:rPr lang="en-US" b="1"/><a:t><%= t %></a:t></a:r></a:p> %></p:txBody></p:sp>
    End Function

    ''' <summary>
    ''' One slide: a title placeholder, a text box of three paragraphs (the second empty), a 2x2 table
    ''' and a group of two shapes.
    ''' </summary>
    Friend Function Pptx(ByVal folder As String, Optional ByVal name As String = "slides.pptx") As String
        ' The p:ph type="title" placeholder makes the first shape a title, and the last argument
        ' is a group holding two plain shapes.
        Return OneSlide(Path.Combine(folder, name), Shape(<p:cNvSpPr/>, <p:nvPr><p:ph type="title"/></p:nvPr>, "Good morning"),
                        TextBox("The red house", "", "The big cat"),
                        <p:graphicFrame><p:nvGraphicFramePr/><a:graphic><a:graphicData><a:tbl><a:tblGrid><a:gridCol/><a:gridCol/></a:tblGrid>
                            <%= From row In {({"title", "price"}), ({"book", "small"})} Select <a:tr><%= From c In row Select <a:tc><a:txBody><a:bodyPr/><a:p><a:r><a:t><%= c %></a:t></a:r></a:p></a:txBody></a:tc> %></a:tr> %>
                        </a:tbl></a:graphicData></a:graphic></p:graphicFrame>,
                        <p:grpSp><p:nvGrpSpPr/><p:grpSpPr/><%= Shape(<p:cNvSpPr/>, <p:nvPr/>, "hello world") %><%= Shape(<p:cNvSpPr/>, <p:nvPr/>, "white dog") %></p:grpSp>)
    End Function

    Friend Function TextBox(ByVal ParamArray paragraphs As String()) As XElement
        ' txBox="1" on the shape properties marks the shape as a text box.
        Return Shape(<p:cNvSpPr txBox="1"/>, <p:nvPr/>, paragraphs)
    End Function

    ''' <summary>A presentation of one slide holding the given shapes.</summary>
    Friend Function OneSlide(ByVal file As String, ByVal ParamArray shapes As XElement()) As String
        ' presentation.xml lists one slide as rId1, and its relations part maps rId1 to
        ' slides/slide1.xml; the shapes follow the two group parts every spTree starts with.
        Return Package(file, "ppt/presentation.xml",
                       <p:presentation><p:sldIdLst><p:sldId id="256" r:id="rId1"/></p:sldIdLst></p:presentation>,
                       "ppt/_rels/presentation.xml.rels", Relations("slides/slide1.xml"), "ppt/slides/slide1.xml",
                       <p:sld><p:cSld><p:spTree><p:nvGrpSpPr/><p:grpSpPr/><%= shapes %></p:spTree></p:cSld></p:sld>)
    End Function

    ''' <summary>Two paragraphs: "Good morning " and a bold "world", then one plain run.</summary>
    Friend Function Docx(ByVal folder As String, Optional ByVal name As String = "letter.docx") As String
        ' xml:space="preserve" keeps the trailing space of "Good morning ", which the Word tests
        ' expect back in the translation.
        Return Package(Path.Combine(folder, name), "word/document.xml",
                       <w:document xmlns:w="http://schemas.openxmlformats.org/wordprocessingml/2006/main"><w:body>
                           <w:p><w:r><w:t xml:space="preserve">Good morning </w:t></w:r><w:r><w:rPr><w:b/></w:rPr><w:t>world</w:t></w:r></w:p>
                           <w:p><w:r><w:t>The red house and the big cat</w:t></w:r></w:p>
                       </w:body></w:document>)
    End Function

    Private Function Relations(ByVal target As String) As XElement
        ' Holds one relationship, always rId1, used both for the package root and for the
        ' presentation's slide.
        Return <Relationships xmlns="http://schemas.openxmlformats.org/package/2006/relationships">
                   <Relationship Id="rId1" Type="http://schemas.openxmlformats.org/officeDocument/2006/relationships/officeDocument" Target=<%= target %>/>
               </Relationships>
    End Function

    ''' <summary>Writes a package of the given parts (name, XML pairs) with its content types and root relations.</summary>
    Friend Function Package(ByVal file As String, ByVal ParamArray parts As Object()) As String
        ' FileMode.Create overwrites an existing file, and disposing the archive also closes the
        ' file stream.
        Using zip As New ZipArchive(New FileStream(file, FileMode.Create), ZipArchiveMode.Create)
            ' The root relations point at parts(0), so the first pair passed must be the main
            ' part.
            Dim all As New List(Of Object) From {"[Content_Types].xml", <Types xmlns="http://schemas.openxmlformats.org/package/2006/content-types"><Default Extension="xml" ContentType="application/xml"/></Types>,
                                                 "_rels/.rels", Relations(CStr(parts(0)))}
            ' Parts must alternate name and XElement; an odd count throws when the last name has
            ' no element.
            all.AddRange(parts)
            ' OneSlide passes six items, so all holds ten and the loop writes five entries, at 0,
            ' 2, 4, 6 and 8.
            For i = 0 To all.Count - 1 Step 2
                Using s = zip.CreateEntry(CStr(all(i))).Open()
                    CType(all(i + 1), XElement).Save(s)
                End Using
            Next
        End Using
        ' Returning the path lets calls chain into Translate or Texts.
        Return file
    End Function

    ''' <summary>Every text run ("t" element) of the package's parts, in order.</summary>
    Friend Function Texts(ByVal file As String) As List(Of String)
        Using zip = ZipFile.OpenRead(file)
            ' Any element named t counts whatever its namespace, so both a:t and w:t are read;
            ' .rels entries are skipped, and both ToList calls run before the archive is disposed.
            Return zip.Entries.Where(Function(e) e.FullName.EndsWith(".xml")).SelectMany(Function(e) XDocument.Load(e.Open()).Descendants().Where(Function(x) x.Name.LocalName = "t").Select(Function(x) x.Value).ToList()).ToList()
        End Using
    End Function
End Module
