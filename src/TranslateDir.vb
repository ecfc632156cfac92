''' <summary>
''' Translates Word and PowerPoint files, either one file or every matching file in a directory, and
''' reports progress and results through the shared InitForm controls. myTranslateFile resets the
''' form's per-file state, picks the translator from the file's last three characters, and hands a
''' path ending in a backslash to myTranslateDir when called interactively. myTranslateDir counts
''' the eligible files in a first pass and then calls myTranslateFile on each one with
''' FromInteractive False, so a batch never recurses. GTranslateDirNbOK is reset at the start of a
''' batch and compared with the file count at the end; this module only resets and reads it.
''' </summary>
Module TranslateDir
    Public GTranslateDirNbOK As Integer
    Sub myTranslateDir(ByVal DirToTranslate As String)
        'Translate the files (*.doc and *.ppt) located in DirToTranslate
        '-------------------------------------------------------------------------------------------
        Dim Sourcedir As System.IO.DirectoryInfo = New IO.DirectoryInfo(Replace(DirToTranslate, "\", "/"))
        Dim filesDir() As System.IO.FileInfo
        Dim file As System.IO.FileInfo
        Dim TranslatedPrefix As String
        Dim NbFiletoTranslate As Integer = 0
        Dim NbFileTranslate As Integer = 0
        ' The reset must happen before the early exits so a previous batch's count never leaks
        ' into the final comparison.
        GTranslateDirNbOK = 0 'init
        Dim fileExtension As String

        Dim entries() As String
        ' The trailing "*" includes .docx and .pptx files, which Windows matches with "*.doc" and
        ' "*.ppt" but Mono does not.
        entries = Split("*.doc*;*.ppt*", ";")

        ' Both passes skip files whose first three characters equal this prefix. For example, if
        ' "fr" is selected the prefix is "fr_", and "fr_report.doc" is treated as already
        ' translated; a prefix longer than three characters can never match.
        TranslatedPrefix = InitForm.ListBoxTo.SelectedItem & "_"
        'Search file count
        InitForm.ListLog.Items.Clear()
        If Sourcedir.Exists Then
            For Each fileExtension In entries
                ' Each pattern is searched separately. Because "*.doc*" and "*.ppt*" cannot match
                ' the same name, no file is counted twice.
                filesDir = Sourcedir.GetFiles(fileExtension)
                If filesDir Is Nothing Then
                    'Nothing to do
                Else
                    For Each file In filesDir
                        If TranslatedPrefix <> Mid(file.Name, 1, 3) Then
                            NbFiletoTranslate = NbFiletoTranslate + 1
                        End If
                    Next
                End If
            Next

            ' This counting pass also guards the progress division below against a zero divisor.
            If NbFiletoTranslate = 0 Then
                LibCommon.myInfoMsgBox("No file to Translate in this Directory")
            Else
                'Init the progressBar
                InitForm.ProgressBar4.Visible = True
                InitForm.Label7.Visible = True
                ' Interactive mode stays off for the whole batch and is switched back on only
                ' after the loop.
                InitForm.GInteractiveMode = False

                For Each fileExtension In entries
                    filesDir = Sourcedir.GetFiles(fileExtension)
                    If filesDir Is Nothing Then
                        'Nothing to do
                    Else
                        For Each file In filesDir
                            If TranslatedPrefix = Mid(file.Name, 1, 3) Then
                                'Nothing to do
                            Else
                                ' Passing False means a path ending in "\" cannot start another
                                ' directory translation from inside the batch.
                                myTranslateFile(file.FullName, False) 'never Interactive mode
                                ' Progress is the share of files done. For example, 1 of 3 gives
                                ' 33.33, which is stored as 33 in the integer Value.
                                NbFileTranslate = NbFileTranslate + 1
                                'set Progressbar
                                InitForm.ProgressBar4.Value = NbFileTranslate / NbFiletoTranslate * 100
                            End If
                        Next
                    End If
                Next

                InitForm.GInteractiveMode = True
                'test backimage
                If (GTranslateDirNbOK > 0) And (GTranslateDirNbOK < NbFiletoTranslate) Then
                    InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(3)
                End If
                InitForm.DataGridView1.Rows.Clear()
                ' Each myTranslateFile call overwrote this box with its own path, so the directory
                ' is restored here.
                InitForm.TextBox1.Text = DirToTranslate
                InitForm.ProgressBar4.Value = 0
                InitForm.ProgressBar4.Visible = False
                InitForm.Label7.Visible = False
            End If
        Else
            LibCommon.myWarningMsgBox("Invalid Directory")
        End If
    End Sub

    Sub myTranslateFile(ByVal FileToTranslate As String, ByVal FromInteractive As Boolean)
        Dim fileExtension As String
        'Translate all words in FileToTranslate
        '------------------------------------------------------------------

        InitForm.GCancel = False 'reinit to translate
        ' These resets run before every file, including each file of a batch, so results never
        ' carry over between files.
        InitForm.GSearch = 0
        InitForm.GImprovement = False
        InitForm.DataGridView1.Rows.Clear()
        InitForm.PanelResult.BackgroundImage = InitForm.ImageListFeu.Images(0)
        InitForm.TextBox1.Text = FileToTranslate

        If Len(FileToTranslate) < 5 Then
            LibCommon.myWarningMsgBox("No File to translate")
        Else
            ' The last three characters are lowercased, so "Report.DOCX" gives "ocx" and "x.PPT"
            ' gives "ppt".
            fileExtension = LCase(Mid(FileToTranslate, Len(FileToTranslate) - 2, 3))
            Select Case fileExtension
                Case "doc", "ocx" 'Word 2007
                    If InitForm.DEMO_VERSION = 1 Then
                        LibCommon.myWarningMsgBox("Demo version: select '.ppt(x)' file")
                    Else
                        InitForm.GTypeTranslation = "doc"
                        word.MyWordTranslation(False)
                    End If
                Case "ppt", "ptx"
                    InitForm.GTypeTranslation = "ppt"
                    ppt.MyPptTranslation(False)
                Case Else
                    ' Only interactive calls get here, so an unknown extension in a batch is
                    ' ignored without a message.
                    If FromInteractive = True Then
                        fileExtension = Mid(FileToTranslate, Len(FileToTranslate), 1)
                        Select Case fileExtension
                            Case "\"
                                'translate all doc & ppt in Directory
                                myTranslateDir(FileToTranslate)
                            Case Else
                                LibCommon.myWarningMsgBox("Select a Directory or '.doc(x)' file or '.ppt(x)' file")
                        End Select
                    End If
            End Select
        End If
    End Sub
End Module
