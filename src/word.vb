' Translates a Word document by a round trip through Word's XML format. Word, driven by late-bound
' automation, saves the document as XML. The text of each w:t element is read into a module array,
' sent in batches to a translation service, and written back in the same order into a copy of the
' XML, which Word then saves under a target-language file name. myGetXmlStrings and
' mySetXmlStrings walk the XML with the same rule, so index n in myStrings and tString names the
' same text run. Progress, cancel state, the review grid and the result log all live on InitForm.
Imports System.Xml

Module word

    ''' <summary>
    ''' Late-bound Word application shared across calls. MyWordTranslation creates it when it is
    ''' Nothing or after an open failure resets it, and never quits it here.
    ''' </summary>
    Public wordApp
    ''' <summary>
    ''' Source texts of w:t elements in document order, filled by myGetXmlStrings from index 0. It
    ''' holds at most 15001 entries, so a document with more runs raises an index error.
    ''' </summary>
    Dim myStrings(15000) As String
    ''' <summary>
    ''' Translated texts matched by index to myStrings. MyWordTranslation replaces the whole array
    ''' with the result of Split, or fills it from the review grid when improving.
    ''' </summary>
    Dim tString(15000) As String

    ''' <summary>
    ''' Copies the XML in myFile node by node into mytranslatedFile and replaces each text node
    ''' under a w:t element with the next translation, so the n-th such node gets myStrings(n) and
    ''' tString(n) merged by InsertBlanc. Both files are closed in Finally even when a read or write
    ''' throws.
    ''' </summary>
    Sub mySetXmlStrings(ByVal myFile As String, ByVal mytranslatedFile As String)
        Dim ElementName As String

        Dim Myi As Integer = 0
        Dim translatedText As String
        Dim NbString As Integer
        Dim EmptyTag As Boolean
        Dim reader As System.Xml.XmlReader = Nothing

        ' NbString is the highest index of tString, so the count shown and the progress divisor
        ' are NbString + 1; with 200 translations UBound is 199 and the last message reads
        ' 200/200.
        NbString = UBound(tString)

        ElementName = ""

        Dim writer As System.Xml.XmlWriter = Nothing

        Try
            reader = System.Xml.XmlReader.Create(myFile)
            writer = System.Xml.XmlWriter.Create(mytranslatedFile)

            Do While (reader.Read())

                Select Case reader.NodeType

                    Case Xml.XmlNodeType.Element
                        ElementName = reader.Name
                        writer.WriteStartElement(reader.Prefix, reader.LocalName, reader.NamespaceURI)
                        EmptyTag = reader.IsEmptyElement
                        writer.WriteAttributes(reader, True)
                        ' An empty element produces no EndElement node, so its end tag must be
                        ' written here or the nodes that follow would be nested inside it.
                        If EmptyTag Then
                            writer.WriteEndElement()
                        End If

                    Case Xml.XmlNodeType.Text

                        ' ElementName is the most recently opened element, so a text node counts
                        ' as a run only when the last start tag was w:t. myGetXmlStrings uses the
                        ' identical test, which keeps Myi aligned with its indexes.
                        Select Case ElementName
                            Case "w:t"
                                translatedText = MyTranslate.InsertBlanc(myStrings(Myi), tString(Myi))
                                writer.WriteString(translatedText)
                                WaitBoxMessage("Step 2: Word writing: " & Myi + 1 & "/" & NbString + 1)
                                ' Example: at Myi 50 with NbString 199, the bar shows 50 * 100 /
                                ' 200 = 25.
                                InitForm.ProgressBar3.Value = CInt((Myi * 100) / (NbString + 1))
                                ' Rows are added only on a first translation; in improve mode the
                                ' grid already holds the rows that filled tString.
                                If InitForm.GImprovement = False Then
                                    Dim rowdata() As String = {myStrings(Myi), translatedText}
                                    InitForm.DataGridView1.Rows.Insert(Myi, rowdata)

                                End If
                                Myi += 1
                            Case Else
                                writer.WriteString(reader.Value)
                        End Select

                    Case Xml.XmlNodeType.CDATA
                        writer.WriteCData(reader.Value)

                    Case Xml.XmlNodeType.ProcessingInstruction
                        writer.WriteProcessingInstruction(reader.Name, reader.Value)

                    Case Xml.XmlNodeType.Comment
                        writer.WriteComment(reader.Value)

                    Case Xml.XmlNodeType.XmlDeclaration
                        writer.WriteNode(reader, True)

                    Case Xml.XmlNodeType.Document
                        writer.WriteNode(reader, True)

                    Case Xml.XmlNodeType.DocumentType
                        writer.WriteDocType(reader.Name, 1, 1, 1)

                    Case Xml.XmlNodeType.EntityReference
                        writer.WriteEntityRef(reader.Name)

                    Case XmlNodeType.EndElement
                        ' WriteFullEndElement always writes a separate closing tag, even when
                        ' nothing stood between the tags.
                        writer.WriteFullEndElement()

                    Case XmlNodeType.Attribute
                        writer.WriteAttributes(reader, True)

                    Case XmlNodeType.SignificantWhitespace
                        writer.WriteWhitespace(reader.Value)

                    Case XmlNodeType.Whitespace
                        writer.WriteWhitespace(reader.Value)

                    Case Else
                        ' WriteNode copies any other node kind, with its content, unchanged.
                        writer.WriteNode(reader, True)

                End Select
            Loop
        Finally

            If reader IsNot Nothing Then
                reader.Close()
            End If

            If writer IsNot Nothing Then
                writer.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Reads myFile once and stores the value of each text node whose latest start tag is w:t into
    ''' myStrings, starting at index 0, and returns how many were stored. The reader is closed in
    ''' Finally, and any exception reaches the caller, which reports it.
    ''' </summary>
    Function myGetXmlStrings(ByVal myFile As String) As Integer
        Dim Myi As Integer = 0
        Dim ElementName As String = ""
        Dim reader As System.Xml.XmlReader = Nothing

        Try

            reader = System.Xml.XmlReader.Create(myFile)

            Do While (reader.Read())

                Select Case reader.NodeType
                    Case Xml.XmlNodeType.Element
                        ElementName = reader.Name
                    Case Xml.XmlNodeType.Text
                        Select Case ElementName
                            Case "w:t"
                                myStrings(Myi) = reader.Value
                                Myi += 1
                        End Select
                End Select
            Loop
        Finally
            If reader IsNot Nothing Then
                reader.Close()
            End If
        End Try
        myGetXmlStrings = Myi
    End Function

    ''' <summary>
    ''' Translates the file named in InitForm.TextBox1 from the ListBoxFrom language to the
    ''' ListBoxTo language and saves the result with the target language and an underscore prefixed
    ''' to the file name. Control moves by labels: JumpKO marks failure and falls into JumpCancel,
    ''' which closes any open Word document, and JumpFin logs the outcome and resets the progress
    ''' bars. With Improve set, translation is skipped and the edited texts from the review grid are
    ''' written instead.
    ''' </summary>
    Sub MyWordTranslation(Optional Improve As Boolean = False)
        Dim MyStart, MyStop As Long
        Dim myTranslation As String
        Dim i, Nbi, NbString As Integer
        Dim AddString, outstring, ErrMsg As String
        Dim runText As String
        Dim MyFrom As String
        Dim MyTo As String
        Dim tmpfile As String
        Dim MyFile As String
        Dim MyFileTo As String
        Dim translatedFile As String
        Dim NbError As Integer = 0
        Dim wordDocument
        Const wordProgId = "Word.Application"

        ErrMsg = "OK"

        MyFile = InitForm.TextBox1.Text
        ' Both the XML saved by Word and the rewritten copy live in GTempDir; only the rewritten
        ' one is deleted after use.
        tmpfile = InitForm.GTempDir & "\" & GetFileNameFromPath(MyFile) & ".xml"
        MyFrom = InitForm.ListBoxFrom.SelectedItem
        MyTo = InitForm.ListBoxTo.SelectedItem

        If MyFrom = MyTo Then
            myWarningMsgBox("Select different languages")
            Return
        End If

        translatedFile = InitForm.GTempDir & "\" & MyTo & "_" & GetFileNameFromPath(MyFile) & ".xml"

        MyFileTo = GetPathFromPath(MyFile) & MyTo & "_" & GetFileNameFromPath(MyFile)

JumpOpen:

        ' Because wordApp persists between calls, Word is created only when none exists; if
        ' creation fails, the run ends as KO.
        If IsNothing(wordApp) Then
            Try
                wordApp = CreateObject(wordProgId)
            Catch ex As Exception
                GoTo JumpKO
            End Try
        End If

        Try
            If FileExists(MyFile) = False Then
                myWarningMsgBox("File '" & MyFile & "' Not Found")
                GoTo JumpKO
            Else
                wordDocument = wordApp.Documents.Open(MyFile)
            End If

        Catch err As Exception
            ' The first failed open is retried once with a fresh Word instance; a second failure
            ' is reported and ends the run.
            If NbError = 1 Then
                myBugMsgBox(err.Message)
                GoTo JumpKO
            Else
                NbError += 1
                wordApp = Nothing
                GoTo JumpOpen
            End If
        End Try

        Try

            wordApp.Visible = False
            wordApp.DisplayAlerts = False
            ' The XML save format depends on GOfficeVersion, and only the values 11 and 12 are
            ' handled.
            Select Case InitForm.GOfficeVersion
                Case 11
                    With wordApp.ActiveDocument
                        .XMLSaveDataOnly = False
                        .XMLUseXSLTWhenSaving = False
                        .XMLSaveThroughXSLT = ""
                        .XMLHideNamespaces = False
                        .XMLShowAdvancedErrors = False
                        .XMLSchemaReferences.HideValidationErrors = False
                    End With
                    wordApp.ActiveDocument.SaveAs(FileName:=tmpfile, FileFormat:=11, _
                                                        LockComments:=False, _
                                                        Password:="", _
                                                        AddToRecentFiles:=True, _
                                                        WritePassword:="", ReadOnlyRecommended:=False, _
                                                        EmbedTrueTypeFonts:=False, _
                                                        SaveNativePictureFormat:=False, _
                                                        SaveFormsData:=False, SaveAsAOCELetter:=False)

                Case 12

                    wordApp.ActiveDocument.SaveAs(FileName:=tmpfile, FileFormat:=19, _
                                 LockComments:=False, _
                                 Password:="", _
                                 AddToRecentFiles:=True, _
                                 WritePassword:="", ReadOnlyRecommended:=False, _
                                 EmbedTrueTypeFonts:=False, _
                                 SaveNativePictureFormat:=False, _
                                 SaveFormsData:=False, SaveAsAOCELetter:=False)

            End Select

            ' The source document is closed without saving, so only the XML copy is used from here
            ' on.
            wordApp.ActiveDocument.Close(SaveChanges:=False)
            wordDocument = Nothing


        Catch ex As Exception
            myBugMsgBox(ex.Message)
            GoTo JumpKO
        End Try

        'Récupère les textes
        Try
            NbString = myGetXmlStrings(tmpfile)
        Catch ex As Exception
            myBugMsgBox(ex.Message)
            GoTo JumpKO
        End Try

        'Si amélioration, récupère les textes traduits
        If Improve Then
            ' Column 1 of each grid row holds the translated text, and row i matches run i as
            ' inserted by mySetXmlStrings.
            For i = 0 To InitForm.DataGridView1.Rows.Count - 1
                tString(i) = InitForm.DataGridView1.Item(1, i).Value
            Next
            GoTo JumpWrite
        End If


        'Traduction du .xml
        i = 1
        outstring = ""
        ' Strings are sent in batches of Nbi, joined by a CRLF, four underscores and a CRLF, so
        ' the translation can be split back into one string per run. String 1 starts a batch,
        ' string 400 is appended and triggers the call, ni resets to 0 and then becomes 1, so
        ' string 401 starts the next batch. For 1000 strings this gives calls of 400 and 400 here
        ' and 200 after the loop.
        Nbi = 400
        Dim ni As Integer = 1
        AddString = ""
        Do While (i <= NbString)
            ' DoEvents lets the form handle the cancel request and repaint progress between runs.
            System.Windows.Forms.Application.DoEvents()
            If InitForm.GCancel Then
                ErrMsg = "CANCELED"
                GoTo JumpCancel
            End If
            runText = ExtractDisplayed(myStrings(i - 1), MyStart, MyStop)
            ' The first run of a batch (ni is 1) takes no separator, even when its text is empty.
            If ni = 1 Then
                outstring = runText
            Else
                outstring = outstring & vbCrLf & "____" & vbCrLf & runText
                If ni >= Nbi Then
                    WaitBoxMessage("Translation......")
                    Try
                        ' Each batch's translation is appended with the same separator, so
                        ' AddString stays one string per run as long as the service keeps the
                        ' separators.
                        If AddString = "" Then
                            AddString = GoogleTranslation(outstring, MyFrom, MyTo)
                        Else
                            myTranslation = GoogleTranslation(outstring, MyFrom, MyTo)
                            AddString = AddString & vbCrLf & "____" & vbCrLf & myTranslation
                        End If
                    Catch ex As Exception
                        GoTo JumpKO
                    End Try
                    outstring = ""
                    ni = 0
                End If
            End If

            WaitBoxMessage("Step 1: Word file reading: " & i & "/" & NbString)

            ' Max keeps the divisor at least 1; for example, i of 50 out of 200 gives 25.
            InitForm.ProgressBar1.Value = (i * 100) / Max(NbString, 1)
            i += 1
            ni += 1
        Loop
        ' ni above 1 means a partial batch is still pending. When the last batch was exactly full,
        ' ni is 1 here and no extra call is made. With NbString 0 no request is sent, and tString
        ' becomes a single empty string.
        If ni > 1 Then
            WaitBoxMessage("Translation......")
            Try
                If AddString = "" Then
                    AddString = GoogleTranslation(outstring, MyFrom, MyTo)
                Else
                    myTranslation = GoogleTranslation(outstring, MyFrom, MyTo)
                    AddString = AddString & vbCrLf & "____" & vbCrLf & myTranslation
                End If
            Catch ex As Exception
                myBugMsgBox(ex.Message)
                GoTo JumpKO
            End Try
        End If

        ' If the text ends with the separator minus its trailing CRLF, as when the last run was
        ' empty, adding a CRLF lets Split see that separator and keep a trailing empty entry: "A",
        ' CRLF, "____" becomes {"A", ""}.
        If Right(AddString, 4) = "____" Then
            AddString = AddString & vbCrLf
        End If
        tString = Split(AddString, vbCrLf & "____" & vbCrLf)

JumpWrite:

        Try
            ' The untouched XML in tmpfile is the input, so mySetXmlStrings meets the w:t runs in
            ' the same order myGetXmlStrings read them.
            mySetXmlStrings(tmpfile, translatedFile)
            wordDocument = wordApp.Documents.Open(translatedFile)

            Select Case InitForm.GOfficeVersion
                Case 11
                    wordApp.ActiveDocument.SaveAs(FileName:=MyFileTo, FileFormat:=0, _
                                                        LockComments:=False, _
                                                        Password:="", _
                                                        AddToRecentFiles:=True, _
                                                        WritePassword:="", ReadOnlyRecommended:=False, _
                                                        EmbedTrueTypeFonts:=False, _
                                                        SaveNativePictureFormat:=False, _
                                                        SaveFormsData:=False, SaveAsAOCELetter:=False)


                Case 12
                    wordApp.ActiveDocument.SaveAs(FileName:=MyFileTo, FileFormat:=12, _
                                                LockComments:=False, _
                                                Password:="", _
                                                AddToRecentFiles:=True, _
                                                WritePassword:="", ReadOnlyRecommended:=False, _
                                                EmbedTrueTypeFonts:=False, _
                                                SaveNativePictureFormat:=False, _
                                                SaveFormsData:=False, SaveAsAOCELetter:=False)


            End Select

            wordApp.ActiveDocument.Close(SaveChanges:=False)
            wordDocument = Nothing

            ' Only the rewritten XML is removed; the output document at MyFileTo has already been
            ' saved.
            Kill(translatedFile)

        Catch ex As Exception

            myBugMsgBox(ex.Message)
            GoTo JumpKO
        End Try

        GoTo JumpFin

JumpKO:
        ' JumpKO falls through into JumpCancel, so failures and cancels share the cleanup, and a
        ' cancel keeps ErrMsg as "CANCELED".
        ErrMsg = "KO"

JumpCancel:
        If wordApp IsNot Nothing Then
            Try
                ' Errors are ignored here because there may be no active document at this point.
                wordApp.ActiveDocument.Close(SaveChanges:=False)

            Catch ex As Exception
            End Try
        End If
        wordDocument = Nothing

JumpFin:

        ' A cancel in interactive mode only shows a message. Otherwise the file is added to the
        ' log, with OK and CANCELED both counted in GTranslateDirNbOK and shown with image 1, and
        ' KO shown with image 2.
        If (InitForm.GCancel And InitForm.GInteractiveMode) Then
            WaitBoxMessage("Canceled...")
        Else
            WaitBoxMessage("")
            If ErrMsg = "OK" Or ErrMsg = "CANCELED" Then
                InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(1)
                GTranslateDirNbOK += 1
            Else
                InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(2)
            End If
            Dim item As New ListViewItem()
            item.Text = GetFileNameFromPath(MyFile)

            item.SubItems.Add(ErrMsg)
            InitForm.ListLog.Items.Add(item)

        End If
        InitForm.ProgressBar1.Value = 0
        InitForm.ProgressBar2.Value = 0
        InitForm.ProgressBar3.Value = 0

    End Sub

End Module
