' Translates a PowerPoint presentation through one shared PowerPoint automation instance that is
' created on demand. MyPptTranslation opens the file and walks every slide's shapes in order. For
' each shape, TranslateShape flattens its text (paragraphs, table cells, SmartArt nodes, group
' members) into segments joined by CRLF, four underscores, CRLF. Blocks of shapes go to
' GoogleTranslation and the result is split back into an array. A second pass walks the same
' shapes in the same order, and InsertTranslate uses a shared counter to write each segment back
' and to fill DataGridView1 for review, so both passes must give each shape the same number of
' segments or every later segment lands on the wrong text. In improve mode the array is read from
' the grid's second column instead of being translated.
Imports System.IO
Imports Microsoft.Office.Core


Module ppt

    ''' <summary>
    ''' Kept between runs so the same PowerPoint instance is reused; MyPptTranslation creates it
    ''' only when it is Nothing and sets it back to Nothing before retrying a failed open.
    ''' </summary>
    Public pptApp As Object = Nothing 'PowerPoint Application instance


    ''' <summary>
    ''' Returns its argument unchanged.
    ''' </summary>
    Function ReplacePptCar(ByVal MaChaine As String) As String
        Return MaChaine
    End Function

    ' collect the text of a shape
    Function TranslateShape(ByVal MyShape As Object) As String
        ' The result holds one segment per text slot, joined by the CRLF, four underscores, CRLF
        ' separator that MyPptTranslation later splits on; for a shape type matched by no case,
        ' TempText is never assigned and Nothing is returned, which the caller's string
        ' concatenation turns into one empty segment.
        Dim DebutPos As Integer = 0
        Dim FinPos As Integer = 0
        Dim t As Integer
        Dim c As Integer
        Dim VRange As Object
        Dim MyString As String
        Dim NbCol As Integer
        Dim NbRow As Integer
        Dim i As Integer
        Dim Cell As Object
        Dim col_index As Integer
        Dim MyShapeType As Integer
        Dim TempText As String

        ' collect text in Shape
        Try

            ' Reading Type can throw for some shape objects; such a shape is then handled as a
            ' text box if it has a text frame, and otherwise MyShapeType stays 0 and no case
            ' matches.
            MyShapeType = MyShape.Type

        Catch
            If MyShape.HasTextFrame Then
                MyShapeType = MsoShapeType.msoTextBox ' 17
            End If

        End Try

        Select Case MyShapeType
            Case MsoShapeType.msoAutoShape, MsoShapeType.msoCallout, MsoShapeType.msoPlaceholder, MsoShapeType.msoTextBox
                ' A shape of these types without a text frame leaves TempText as Nothing, giving
                ' one empty segment, which InsertTranslate matches by advancing k by one outside
                ' improvement mode.
                If MyShape.HasTextFrame Then
                    TempText = MyShape.TextFrame.TextRange.Text
                    VRange = MyShape.TextFrame.TextRange.Paragraphs
                    i = 1
                    ' With several paragraphs, each becomes its own segment so InsertTranslate can
                    ' write them back one paragraph at a time; with one paragraph, the whole raw
                    ' text is the single segment and ExtractDisplayed is not applied.
                    If VRange.Count > 1 Then
                        While i <= VRange.Count
                            MyString = MyShape.TextFrame.TextRange.Paragraphs(i, 1).Text

                            ' DebutPos and FinPos are passed in but not read afterwards by this
                            ' method.
                            MyString = MyTranslate.ExtractDisplayed(MyString, DebutPos, FinPos)
                            If i = 1 Then
                                TempText = MyString

                            Else
                                TempText = TempText & vbCrLf & "____" & vbCrLf & MyString
                            End If
                            i += 1
                        End While
                    Else
                        TempText = MyShape.TextFrame.TextRange.Text
                    End If
                End If

            Case MsoShapeType.msoTextEffect ' TEXTART
                TempText = MyShape.TextEffect.Text

            Case MsoShapeType.msoDiagram ' SMARTART
                TempText = ""
                ' Nodes are read in index order, the same order InsertTranslate walks them, and
                ' each node is flattened recursively.
                For col_index = 1 To MyShape.Diagram.Nodes.Count
                    If col_index = 1 Then
                        TempText = TranslateShape(MyShape.Diagram.Nodes(col_index).Shape)
                    Else
                        TempText = TempText & vbCrLf & "____" & vbCrLf & TranslateShape(MyShape.Diagram.Nodes(col_index).Shape)
                    End If
                Next

            Case MsoShapeType.msoTable 'TABLE
                NbRow = MyShape.Table.Rows.Count
                NbCol = MyShape.Table.Columns.Count
                ' Cells are read row by row, left to right, and i only marks the first cell so
                ' that no separator precedes it; a 2 by 2 table gives (1,1), (1,2), (2,1), (2,2),
                ' and a cell with several paragraphs adds several segments.
                i = 1

                With MyShape.Table
                    For t = 1 To NbRow
                        For c = 1 To NbCol
                            If i = 1 Then
                                Cell = .Cell(t, c).Shape
                                TempText = TranslateShape(Cell)
                            Else
                                Cell = .Cell(t, c).Shape
                                TempText = TempText & vbCrLf & "____" & vbCrLf & TranslateShape(Cell)
                            End If
                            i += 1
                        Next
                    Next

                End With

            Case MsoShapeType.msoGroup 'GROUP OF SHAPES 
                Dim NbShapes As Integer
                NbShapes = MyShape.GroupItems.Count
                i = 1
                TempText = ""
                ' Group members are flattened in item order, and nested groups recurse, so a
                ' group's segments are those of its members laid end to end.
                While i <= NbShapes
                    If i = 1 Then
                        TempText = TranslateShape(MyShape.GroupItems.Item(i))
                    Else
                        TempText = TempText & vbCrLf & "____" & vbCrLf & TranslateShape(MyShape.GroupItems.Item(i))
                    End If
                    i += 1

                End While

        End Select

        Return TempText
    End Function

    ' write the translated text back into a shape
    Sub InsertTranslate(ByVal MyShape As Object, ByVal tString As Array, ByRef k As Integer)
        ' k indexes tString and is advanced ByRef by as many slots as TranslateShape made segments
        ' for the same shape, so the next shape starts at its own slot; when InitForm.GImprovement
        ' is False, each written item also gets a grid row of original and new text, and a row
        ' whose two texts are both empty is hidden.
        Dim t As Integer
        Dim r As Integer
        Dim c As Integer
        Dim tp As Integer
        Dim cp As Integer
        Dim First As String
        Dim Second As String
        Dim i As Integer
        Dim nb_paragraphs As Integer
        Dim MyParagraphs As Object
        Dim NewText As String
        Dim MyShapeType As Integer
        Dim NbRow As Integer
        Dim NbCol As Integer
        ' translate shape
        ' collect text in Shape
        Try

            ' Same fallback as TranslateShape, so both passes classify the shape alike and consume
            ' the same number of slots.
            MyShapeType = MyShape.Type
        Catch
            If MyShape.HasTextFrame Then
                MyShapeType = MsoShapeType.msoTextBox ' 17
            End If

        End Try

        Select Case MyShapeType

            Case MsoShapeType.msoAutoShape, MsoShapeType.msoCallout, MsoShapeType.msoPlaceholder, MsoShapeType.msoTextBox
                If MyShape.HasTextFrame Then
                    MyParagraphs = MyShape.TextFrame.TextRange.Paragraphs
                    nb_paragraphs = MyParagraphs.Count
                    ' t keeps the paragraph count, used for the final k advance and to recognise
                    ' the first pass of the loop; r is the grid's row count before this shape.
                    t = nb_paragraphs
                    r = InitForm.DataGridView1.Rows.Count
                    If nb_paragraphs > 1 Then
                        i = k
                        ' Paragraphs are walked from last to first, paragraph p taking tString(k +
                        ' p - 1); for example k = 5 with three paragraphs reads tString(7),
                        ' tString(6), tString(5), and k then becomes 8, while a replacement that
                        ' changes one paragraph leaves the indexes of the earlier ones unchanged.
                        While nb_paragraphs > 0
                            NewText = MyShape.TextFrame.TextRange.Paragraphs(nb_paragraphs, 1).Text
                            ' Keep just first part for template translation 
                            c = InStr(NewText, vbCrLf)
                            If c > 0 Then
                                NewText = Mid(NewText, 1, c - 1)
                            End If

                            First = NewText
                            Second = tString(i + nb_paragraphs - 1) ' complete text
                            ' The translation is also cut at its first CRLF, so the compared and
                            ' replaced pair are single lines.
                            c = InStr(Second, vbCrLf)
                            If c > 0 Then
                                Second = Mid(Second, 1, c - 1)
                            End If
                            If Not InitForm.GImprovement Then
                                Dim rowdata = New String(1) {}
                                rowdata(0) = First
                                rowdata(1) = Second
                                ' The first paragraph handled, which is the last one of the shape,
                                ' appends at the end.
                                If t = nb_paragraphs Then
                                    InitForm.DataGridView1.Rows.Add(rowdata)
                                    If Second = "" And First = "" Then
                                        InitForm.DataGridView1.Rows(InitForm.DataGridView1.Rows.Count - 1).Visible = False
                                    End If
                                Else 'TB originaux utilisés pour comparaison
                                    ' The grid held r rows before this shape, so each earlier paragraph
                                    ' is inserted at row r, ahead of the later ones added before it,
                                    ' and the rows read in paragraph order.
                                    InitForm.DataGridView1.Rows.Insert(r, rowdata)
                                    If Second = "" And First = "" Then
                                        InitForm.DataGridView1.Rows(r).Visible = False
                                    End If
                                End If

                            End If
                            If Not NewText = "" Then
                                ' Replace acts only inside this paragraph's range; an empty
                                ' paragraph is left untouched but still uses its slot.
                                MyShape.TextFrame.TextRange.Paragraphs(nb_paragraphs, 1).Replace(First, Second)
                            End If
                            nb_paragraphs -= 1
                        End While
                        k = k + t
                        Exit Sub
                    Else

                        ' A single paragraph is replaced by assigning the whole text at once and
                        ' uses exactly one slot.
                        If Not InitForm.GImprovement Then
                            Dim rowdata = New String(1) {}
                            rowdata(0) = MyShape.TextFrame.TextRange.Text
                            rowdata(1) = tString(k)

                            InitForm.DataGridView1.Rows.Add(rowdata)
                            If tString(k) = "" And MyShape.TextFrame.TextRange.Text = "" Then
                                InitForm.DataGridView1.Rows(InitForm.DataGridView1.Rows.Count - 1).Visible = False
                            End If
                        End If

                        ' Insert translated text
                        MyShape.TextFrame.TextRange.Text = tString(k)

                        k = k + 1
                        Exit Sub
                    End If
                Else
                    ' In improve mode, tString comes from grid rows, and no row is added for a
                    ' shape without a text frame, so no slot is used; otherwise one slot is
                    ' skipped to match the empty segment from extraction.
                    If Not InitForm.GImprovement Then
                        k = k + 1
                    End If
                    Exit Sub
                End If


            Case MsoShapeType.msoTextEffect ' TEXTART

                If Not InitForm.GImprovement Then
                    Dim rowdata = New String(1) {}
                    rowdata(0) = MyShape.TextEffect.Text
                    rowdata(1) = tString(k)
                    InitForm.DataGridView1.Rows.Add(rowdata)
                    If tString(k) = "" And MyShape.TextEffect.Text = "" Then
                        InitForm.DataGridView1.Rows(InitForm.DataGridView1.Rows.Count - 1).Visible = False
                    End If
                End If


                ' WordArt text is overwritten in one assignment and uses one slot.
                MyShape.TextEffect.Text = tString(k)

                k = k + 1
                Exit Sub

            Case MsoShapeType.msoDiagram ' SMARTART
                ' Nodes are visited in the same order TranslateShape used, each recursion
                ' advancing k through the shared reference.
                For cp = 1 To MyShape.Diagram.Nodes.Count
                    InsertTranslate(MyShape.Diagram.Nodes(cp).Shape, tString, k)
                Next
                Exit Sub

            Case MsoShapeType.msoTable 'TABLE
                NbRow = MyShape.Table.Rows.Count
                NbCol = MyShape.Table.Columns.Count

                ' Same row-major order as extraction, so cell (tp, cp) takes the segments
                ' TranslateShape produced for it.
                For tp = 1 To NbRow
                    For cp = 1 To NbCol
                        InsertTranslate(MyShape.Table.Cell(tp, cp).Shape, tString, k)
                    Next
                Next

                Exit Sub

            Case MsoShapeType.msoGroup 'GROUP OF SHAPES 
                Dim NbShapes As Integer
                NbShapes = MyShape.GroupItems.Count
                t = 1
                While t <= NbShapes
                    InsertTranslate(MyShape.GroupItems.Item(t), tString, k)
                    t += 1
                End While

                Exit Sub

            Case Else
                ' Same rule as a text shape without a text frame: one slot outside improvement
                ' mode, none inside it.
                If Not InitForm.GImprovement Then
                    k = k + 1
                End If
                Exit Sub
        End Select
    End Sub ' End insertTranslate


    ' Corps Translation PowerPoint
    Sub MyPptTranslation(Optional ByVal Improve As Boolean = False)
        ' m counts top-level shapes in the current block, starting at 1, and the block is sent
        ' once m reaches this size, that is after 399 shapes.
        Dim c_bloc_size As Integer = 400
        Dim MyFileName As String
        Dim PPTPara As String
        Dim TmpNewText As String

        Dim k As Integer
        Dim m As Integer
        Dim GridCount As Integer
        ' Sized for the improve path, where grid rows are copied in; the extraction path replaces
        ' it with the array from Split.
        Dim Tab(10000) As String
        Dim NbSlides As Integer
        Dim NbShapes As Integer
        Dim i As Integer ' current slide
        Dim j As Integer ' current shape
        Dim Result As String
        Dim Ex As Exception
        Dim Item As ListViewItem

        Dim pptPresentations As Object
        Dim pptPresentation As Object

        Dim FromLanguage As String
        Dim ToLanguage As String

        Result = "OK"
        Dim Try_Nb As Integer = 0
        MyFileName = InitForm.TextBox1.Text

        FromLanguage = InitForm.ListBoxFrom.SelectedItem
        ToLanguage = InitForm.ListBoxTo.SelectedItem
        ' Stops before PowerPoint is touched when both lists have the same selection.
        If FromLanguage = ToLanguage Then
            myWarningMsgBox("Select different languages")
            Exit Sub
        End If

Do_Manage_Exception:

        Try
            ' A failure to create the instance goes straight to this_file with no retry.
            If IsNothing(pptApp) Then
                pptApp = CreateObject("Powerpoint.Application")
                pptApp.Visible = MsoTriState.msoTrue
            End If

        Catch Ex
            myBugMsgBox(Ex.Message)

            GoTo this_file
        End Try
        ' load the slide
        Try
            ' Both statements after Then belong to the single-line If, so the jump happens only
            ' when the file is missing.
            If Not FileExists(MyFileName) Then myWarningMsgBox("File '" & MyFileName & "' Not Found") : GoTo this_file
            ' get slides
            pptPresentations = pptApp.Presentations

            ' msoFalse as the second argument opens the file for editing rather than read-only.
            pptPresentation = pptPresentations.Open(MyFileName, MsoTriState.msoFalse)

            pptApp.WindowState = 2

            With pptApp.ActiveWindow

                .ViewType = 1

            End With
        Catch Ex
            ' The first failure discards the instance and jumps back to create a new one; only a
            ' second failure is reported.
            If Try_Nb = 1 Then
                myBugMsgBox(Ex.Message)
                GoTo this_file
            End If 'on fait un essaie si on a la main avant de générer l'erreur finale

            Try_Nb = Try_Nb + 1
            pptApp = Nothing
            GoTo Do_Manage_Exception
        End Try

        If (Improve) Then
            i = 0
            TmpNewText = ""
            ' Copies column 1 of every grid row, hidden rows included, in order; InsertTranslate
            ' added those rows in slot order, so Tab(n) again feeds slot n.
            While i < InitForm.DataGridView1.Rows.Count
                Tab(i) = InitForm.DataGridView1.Item(1, i).Value
                i += 1
            End While
        Else
            'EXTRACTION
            ' load each slide
            Try


                i = 1 ' number of slide
                NbSlides = pptApp.ActivePresentation.Slides.Count

                If InitForm.DEMO_VERSION = 1 Then NbSlides = Min(1, NbSlides) 'V6.4.2
                PPTPara = ""
                TmpNewText = ""
                ' Reset only on the extraction path, so an improve run keeps the count left by the
                ' extraction of this file.
                InitForm.GNbBlancs = 0

                m = 1
                While i <= NbSlides
                    ' Lets the form handle pending events, so a cancel request can set GCancel
                    ' between slides.
                    Application.DoEvents()
                    If InitForm.GCancel Then Result = "CANCELED" : GoTo cancel_file

                    WaitBoxMessage("Step 1: Slides reading : " & i & "/" & NbSlides)
                    InitForm.ProgressBar1.Value = ((i * 100) / Max(NbSlides, 1))

                    NbShapes = pptApp.ActivePresentation.Slides(i).Shapes.Count 'number of shapes per slide
                    j = 1

                    pptApp.ActivePresentation.Slides(i).Select()
                    System.Threading.Thread.Sleep(100)
                    While j <= NbShapes
                        pptApp.ActivePresentation.Slides(i).Shapes(j).Select()
                        ' The first shape of a block after the first (m is 1 again) starts its text
                        ' with no separator: the join below puts one between the blocks.
                        If PPTPara = "" And (TmpNewText = "" Or m = 1) Then
                            PPTPara = TranslateShape(pptApp.ActivePresentation.Slides(i).Shapes(j))
                            ' Until any text has been collected, an empty shape adds no segment
                            ' and is counted here, and the write pass skips that many leading
                            ' shapes; for shapes empty, empty, "Hi", "Yo", GNbBlancs becomes 2,
                            ' Tab holds the two translations, and the third and fourth shapes take
                            ' slots 0 and 1.
                            If TmpNewText = "" And PPTPara = "" Then InitForm.GNbBlancs = InitForm.GNbBlancs + 1
                        Else
                            PPTPara = PPTPara & vbCrLf & "____" & vbCrLf & TranslateShape(pptApp.ActivePresentation.Slides(i).Shapes(j))

                        End If

                        j += 1
                        m = m + 1

                        ' Each block is translated on its own, and the results are joined with the
                        ' same separator, so block boundaries split like any other segment.
                        If m >= c_bloc_size Then
                            ' TRADUCTION
                            WaitBoxMessage("Translation......")
                            If TmpNewText = "" Then
                                TmpNewText = GoogleTranslation(PPTPara, FromLanguage, ToLanguage)
                            Else
                                TmpNewText = TmpNewText & vbCrLf & "____" & vbCrLf & GoogleTranslation(PPTPara, FromLanguage, ToLanguage)
                            End If

                            InitForm.ProgressBar2.Value = 0
                            PPTPara = ""
                            ' m restarts at 1, so the next block's first shape carries no leading
                            ' separator, and the PowerPoint window settings are applied again
                            ' after the translation call.
                            m = 1
                            pptApp.Activate()
                            pptApp.WindowState = 2

                            With pptApp.ActiveWindow

                                .ViewType = 1

                            End With

                        End If
                    End While 'end while each shape

                    i += 1

                End While 'end while each slide
                ' TRADUCTION
                ' A last block after the first is sent even when its only shape gives no text,
                ' so that shape keeps its slot.
                If PPTPara <> "" Or (m > 1 And TmpNewText <> "") Then
                    WaitBoxMessage("Translation......")
                    If TmpNewText = "" Then
                        TmpNewText = GoogleTranslation(PPTPara, FromLanguage, ToLanguage)
                    Else
                        TmpNewText = TmpNewText & vbCrLf & "____" & vbCrLf & GoogleTranslation(PPTPara, FromLanguage, ToLanguage)
                    End If
                End If


                pptApp.Activate()

                pptApp.WindowState = 2

                With pptApp.ActiveWindow

                    .ViewType = 1

                End With

                ' A text ending in a bare separator gets its CRLF back, so Split keeps the
                ' trailing empty segment: "Hi", CRLF, "____" becomes "Hi" and "".
                If Microsoft.VisualBasic.Right(TmpNewText, 4) = "____" Then
                    TmpNewText = TmpNewText & vbCrLf
                End If
                ' Slot n is the n-th separator-delimited piece, which holds only if the
                ' translation keeps every separator line intact.
                Tab = Split(TmpNewText, vbCrLf & "____" & vbCrLf)

            Catch Ex
                myBugMsgBox(Ex.Message)
                GoTo this_file
            End Try
        End If 'FIN DU --> (IF (NOT IMPROVE THEN) --> ELSE.
        ' write powerpoint

        Try


            ' Here k counts slides, unlike in InsertTranslate; GridCount is the slot index and
            ' starts at 0 because both the Split result and the grid copy are zero-based.
            k = 1 ' number of slide
            GridCount = 0
            NbSlides = pptApp.ActivePresentation.Slides.Count ' récupère le nombre de slides

            If InitForm.DEMO_VERSION = 1 Then NbSlides = Min(1, NbSlides) 'V6.4.2

            ' m counts top-level shapes across all slides, as in extraction, so the first
            ' GNbBlancs shapes are the ones that produced no segment.
            m = 1

            While k <= NbSlides

                Application.DoEvents()
                If InitForm.GCancel Then Result = "CANCELED" : GoTo cancel_file

                WaitBoxMessage("Step 2: powerpoint writing : " & k & "/" & NbSlides)
                InitForm.ProgressBar3.Value = ((k * 100) / Max(NbSlides, 1))

                NbShapes = pptApp.ActivePresentation.Slides(k).Shapes.Count 'nombre de formes par slide
                j = 1

                pptApp.ActivePresentation.Slides(k).Select()

                While j <= NbShapes

                    pptApp.ActivePresentation.Slides(k).Shapes(j).Select()
                    If m > InitForm.GNbBlancs Then
                        InsertTranslate(pptApp.ActivePresentation.Slides(k).Shapes(j), Tab, GridCount)
                    End If
                    j += 1
                    m = m + 1

                End While 'end while each shape

                k += 1

            End While 'end while each slide

            Try
                ' The new file name joins the path part, the target language, an underscore and
                ' the file name part; an empty Finally catches nothing, so a failed save or close
                ' still reaches the outer Catch.
                pptApp.ActivePresentation.SaveAs(Filename:=GetPathFromPath(MyFileName) & ToLanguage & "_" & GetFileNameFromPath(MyFileName))
            Finally

            End Try
            Try
                pptApp.ActivePresentation.Close()
            Finally

            End Try
            pptPresentation = Nothing

        Catch Ex
            myBugMsgBox(Ex.Message)
            GoTo this_file
        End Try
        GoTo end_file
' Failure sets KO and falls through into cancel_file, while a cancel enters cancel_file directly
' and keeps CANCELED.
this_file:
        Result = "KO"
cancel_file:
        ' A run stopped after the open leaves the presentation open in the kept instance.
        If pptPresentation IsNot Nothing Then
            Try
                pptPresentation.Close()
            Catch Ex
            End Try
        End If
        pptPresentation = Nothing
end_file:
        ' A cancel in interactive mode only shows a message; otherwise OK and CANCELED both count
        ' toward GTranslateDirNbOK and show the first image, KO shows the second, and the outcome
        ' is logged against the file name.
        If InitForm.GCancel And InitForm.GInteractiveMode Then
            WaitBoxMessage("Canceled...")
        Else
            WaitBoxMessage("")

            If Result = "OK" Or Result = "CANCELED" Then
                InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(1)
                TranslateDir.GTranslateDirNbOK = TranslateDir.GTranslateDirNbOK + 1
            Else
                InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(2)
            End If

            'LOG
            Item = New ListViewItem
            Item.Text = GetFileNameFromPath(MyFileName)
            Item.SubItems.Add(Result)

            InitForm.ListLog.Items.Add(Item)
        End If

        ' Runs on every exit path, so all three progress bars start from zero on the next file.
        InitForm.ProgressBar1.Value = 0
        InitForm.ProgressBar2.Value = 0
        InitForm.ProgressBar3.Value = 0
    End Sub 'End Translation

End Module
