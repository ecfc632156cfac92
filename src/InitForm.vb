Imports Microsoft.Office.Core

Public Class InitForm
  'Flag entre autres pour prévenir le thread d'interruption par l'utilisateur
  Public GTypeTranslation As String
  Public GCancel As Boolean = False
  Public GImprovement As Boolean
  Public GSearch As Integer
  Public GFunction As Boolean = False
  Public GOfficeVersion As Integer
  Public GNbBlancs As Integer
  Public GTempDir As String

  'Test si le Logiciel est en mode démo
  Public DEMO_VERSION As Integer = 0     '0 version normale, 1 version démo (ppt et doc)
  Public Const LICENCE_SERVER As Integer = 1
  Public Const BOUCHON_VERSION As Integer = 0
  Public GInteractiveMode As Boolean = True

  Private Sub InitForm_FormClosing(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles Me.FormClosing
    ' Keeps going if either Office application was never started or has already quit, so the
    ' second quit is still tried and the form still closes. PowerPoint runs as one instance, shared
    ' with the user's own presentations, so it is quit only when none is open.
    On Error Resume Next
    word.wordApp.quit()
    If ppt.pptApp.Presentations.Count = 0 Then ppt.pptApp.quit()
  End Sub

  ' Initialisation de la forme
  Private Sub InitForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) _
   Handles Me.Load
    Dim n As Integer
    Dim mesLangues() As String
    Dim mesLangages() As String

    n = 0
    mesLangues = Split(My.Settings.biletters, ";")
    mesLangages = Split(My.Settings.langages, ";")
    GTempDir = My.Settings.tempdir

    ' Stops one short of UBound, so the last piece of each split setting is never added; the
    ' settings must end with ";" or their final entry is lost.
    For n = 0 To UBound(mesLangues) - 1
      ListBoxFrom.Items.Add(mesLangues(n))
      ListBoxTo.Items.Add(mesLangues(n))
    Next
    For n = 0 To UBound(mesLangages) - 1
      LangagesToolStripMenuItem.DropDownItems.Add(mesLangages(n))
    Next
    ' Needs at least two language codes in the list. The source defaults to the second entry and
    ' the target to the first.
    ListBoxFrom.SetSelected(1, True)
    ListBoxTo.SetSelected(0, True)
    GCancel = False
    GFunction = False
    Me.Visible = False 'ne doit pas clignoter
    Button6.Enabled = False 'ne doit pas clignoter (enable only if file/string to improve)
    ProgressBar4.Visible = False
    Label7.Visible = False
    ListLog.View = View.Details
    PanelResult.BackgroundImage = ImageListFeu.Images.Item(0)

    'TEST de la version d'Office 2003 ou Office 2007
    GOfficeVersion = GetOfficeVersion()
    ' Only versions 11 and 12 are accepted; any other value warns and exits the application.
    Select Case GOfficeVersion
      Case 11 '2003
      Case 12 '2007
      Case Else
        myWarningMsgBox("This Software need Office 2003 or Office 2007")
        Application.Exit()
    End Select

    'TEST de la v2 Licence serveur et toute la suite
    If DEMO_VERSION = 0 Then
      CheckSecurity()
    Else
      Me.Text = "DEMO VERSION: " & Me.Text
    End If
  End Sub

  ' Select a folder to translate
  Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
    Dim folderDlg As New FolderBrowserDialog
    GInteractiveMode = True
    folderDlg.RootFolder = Environment.SpecialFolder.Desktop
    folderDlg.Description = "Select a directory"
    folderDlg.ShowDialog()
    If folderDlg.SelectedPath <> String.Empty Then 'Cancel not clicked
      ' TextBox1 always ends up holding a folder path that ends with "\".
      If Mid(folderDlg.SelectedPath, Len(folderDlg.SelectedPath), 1) = "\" Then
        TextBox1.Text = folderDlg.SelectedPath
      Else
        TextBox1.Text = folderDlg.SelectedPath & "\"
      End If
    End If
    folderDlg.Dispose()
  End Sub

  ' Open file to translate
  Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
    Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()
    GInteractiveMode = True
    OpenFileDialog1.InitialDirectory = "c:\"
    If DEMO_VERSION = 1 Then
      OpenFileDialog1.Filter = "Demo version: only presentation (*.ppt)|*.ppt|Demo version: only presentations 2007 (*.pptx)|*.pptx"
      Select Case GOfficeVersion
        Case 11 '2003
          OpenFileDialog1.FilterIndex = 1
        Case 12 '2007
          OpenFileDialog1.FilterIndex = 2
      End Select
    Else
      OpenFileDialog1.Filter = "Fichiers Word (*.doc)|*.doc|Presentation (*.ppt)|*.ppt|Documents 2007 (*.docx)|*.docx|Presentations 2007 (*.pptx)|*.pptx"
      Select Case GOfficeVersion
        Case 11 '2003
          ' FilterIndex is 1-based: 2 preselects *.ppt and 4 preselects *.pptx.
          OpenFileDialog1.FilterIndex = 2
        Case 12 '2007
          OpenFileDialog1.FilterIndex = 4
      End Select
    End If
    OpenFileDialog1.RestoreDirectory = True
    If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
      TextBox1.Text = OpenFileDialog1.FileName
      ' Empties the grid so strings from a previously opened file are not mixed with the new one.
      DataGridView1.Rows.Clear() 'need to clear before other open
    End If
  End Sub

  Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
    Dim MyDoc As Object
    Dim MyTypeDoc As String
    Dim MyObj As Object
    Dim MyFileName As String
    Dim MyTargetLanguage As String
    Dim MyFileNameTo As String

    ' Any Office automation failure below is reported through myBugMsgBox instead of being raised.
    On Error GoTo open_err

    GInteractiveMode = True
    'Lecture du paramétrage de file à ouvrir
    MyTargetLanguage = ListBoxTo.SelectedItem
    MyFileName = TextBox1.Text
    If GOfficeVersion = 11 Then 'v2003
      ' The translated file sits beside the source and is named with the target code, "_" and the
      ' source name; Office 2003 also adds the Get2007Complement suffix.
      MyFileNameTo = MyTranslate.GetPathFromPath(MyFileName) & MyTargetLanguage & "_" & MyTranslate.GetFileNameFromPath(MyFileName) & MyTranslate.Get2007Complement(MyFileName)
    Else 'v2007
      MyFileNameTo = MyTranslate.GetPathFromPath(MyFileName) & MyTargetLanguage & "_" & MyTranslate.GetFileNameFromPath(MyFileName)
    End If

    ' Five characters is the shortest name that can hold one character, a dot and a three-letter
    ' extension.
    If Len(MyFileName) < 5 Then
      myWarningMsgBox("No File to open !!")
      Exit Sub
    End If

    ' Only the last three characters are compared, so "report.DOCX" gives "ocx" and "slides.pptx"
    ' gives "ptx", matching both old and 2007 formats.
    MyTypeDoc = LCase(Mid(MyFileName, Len(MyFileName) - 2, 3)) 'Extension fichier
    Select Case MyTypeDoc
      Case "doc", "ocx"
        If DEMO_VERSION = 1 Then
          myWarningMsgBox("Demo version: select '.ppt(x)' file")
        Else 'Si ce n'est pas la version DEMO (PPT seulement)
          MyObj = CreateObject("Word.Application")
          MyDoc = MyObj.Documents.Open(MyFileNameTo)
          MyObj.Visible = True
        End If
      Case "ppt", "ptx"
        MyObj = CreateObject("Powerpoint.Application")
        MyObj.Visible = True
        ' msoFalse is the ReadOnly argument, so the presentation opens editable.
        MyDoc = MyObj.Presentations.Open(MyFileNameTo, MsoTriState.msoFalse)
        MyObj.Visible = True
        MyObj.WindowState = 1 'PpWindowState.ppWindowNormal
      Case Else
        myWarningMsgBox("Select '.doc(x)' or '.ppt(x)' file")
    End Select
    ' Keeps the success path from falling into the error handler.
    Exit Sub

open_err:
    myBugMsgBox(Err.Description())

  End Sub

  Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
    Dim MyFileName As String

    GInteractiveMode = True

    ListLog.Items.Clear()
    myDisableObjects()

    'Lecture du paramétrage de file à ouvrir
    MyFileName = TextBox1.Text()

    'Traduction du fichier
    TranslateDir.myTranslateFile(MyFileName, True)

    myEnableObjects()
  End Sub

  ''' <summary>
  ''' Unlike Button1, this leaves the grid and GInteractiveMode unchanged.
  ''' </summary>
  Private Sub OuvrirToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OuvrirToolStripMenuItem.Click
    Dim OpenFileDialog1 As OpenFileDialog = New OpenFileDialog()

    OpenFileDialog1.InitialDirectory = "c:\"
    OpenFileDialog1.Filter = "Fichiers Word (*.doc)|*.doc|Présentation (*.ppt)|*.ppt|Documents 2007 (*.docx)|*.docx|Présentations 2007 (*.pptx)|*.pptx"
    OpenFileDialog1.FilterIndex = 2
    OpenFileDialog1.RestoreDirectory = True

    If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
      TextBox1.Text = OpenFileDialog1.FileName
    End If
  End Sub

  Private Sub QuitterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitterToolStripMenuItem.Click
    Application.Exit()
  End Sub

  Private Sub ÀproposdeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÀproposdeToolStripMenuItem.Click
    My.Forms.AboutBox1.Activate()
    My.Forms.AboutBox1.Visible = True
  End Sub

  ''' <summary>
  ''' Only raises the flag; the running translation has to check GCancel itself to stop.
  ''' </summary>
  Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
    'Défini le flag de cancel dès l'appui
    GCancel = True
  End Sub

  ''' <summary>
  ''' Opens the source file named in TextBox1, not the translated copy.
  ''' </summary>
  Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
    Dim MyDoc As Object
    Dim MyTypeDoc As String
    Dim MyObj As Object
    Dim MyFileName As String
    On Error GoTo open_err
    'Lecture du paramétrage de file à ouvrir
    MyFileName = TextBox1.Text
    If Len(MyFileName) < 5 Then
      myWarningMsgBox("No File to open !!")
      Exit Sub
    End If
    MyTypeDoc = LCase(Mid(MyFileName, Len(MyFileName) - 2, 3)) 'Extension fichier
    Select Case MyTypeDoc
      Case "doc", "ocx"
        If DEMO_VERSION = 1 Then
          myWarningMsgBox("Demo version: select '.ppt(x)' file")
        Else 'Si ce n'est pas la version DEMO (PPT seulement)
          MyObj = CreateObject("Word.Application")
          MyDoc = MyObj.Documents.Open(MyFileName)
          MyObj.Visible = True
        End If
      Case "ppt", "ptx"
        MyObj = CreateObject("Powerpoint.Application")
        MyObj.Visible = True
        MyDoc = MyObj.Presentations.Open(MyFileName, MsoTriState.msoFalse)
        MyObj.Visible = True
        MyObj.WindowState = 1 'PpWindowState.ppWindowNormal
      Case Else
        myWarningMsgBox("Select '.doc(x)' or '.ppt(x)' file")
    End Select
    Exit Sub

open_err:
    myBugMsgBox(Err.Description())

  End Sub

  '**********************************
  '*** DATAVIEWGRID Button & Action
  '*********************************
  Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
    Dim MyFileName As String
    Dim MyTypeDoc As String

    ' The grid only holds rows after a translation, so an empty grid means there is nothing to
    ' re-apply.
    If DataGridView1.Rows.Count = 0 Then
      myInfoMsgBox("Nothing to Improve")
      Exit Sub
    End If
    ' Clears any earlier cancel so it does not abort this pass.
    GCancel = False
    GSearch = 0
    GImprovement = True
    myDisableObjects()
    PanelResult.BackgroundImage = ImageListFeu.Images.Item(0)

    ListLog.Items.Clear()
    MyFileName = TextBox1.Text

    If Len(MyFileName) < 5 Then
      myInfoMsgBox("No File to improve")
    Else
      MyTypeDoc = LCase(Mid(MyFileName, Len(MyFileName) - 2, 3)) 'Extension fichier
      Select Case MyTypeDoc
        Case "doc", "ocx"
          If DEMO_VERSION = 1 Then
            myWarningMsgBox("Demo version: select '.ppt(x)' file")
          Else 'Si ce n'est pas la version DEMO (PPT seulement)
            GTypeTranslation = "doc"
            word.MyWordTranslation(True)
          End If
        Case "ppt", "ptx"
          GTypeTranslation = "ppt"
          ppt.MyPptTranslation(True)
        Case Else
          myWarningMsgBox("Select '.doc(x)' or '.ppt(x)' file")
      End Select
    End If
    myEnableObjects()
  End Sub

  'BUTTON SEARCH: Find the first string occurrence from beginning
  Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
    Dim n As Integer

    GSearch = 0
    For n = 0 To DataGridView1.Rows.Count - 1
      ' Searches only the Translated Text column, and the comparison is case-sensitive. An empty
      ' search string matches the first row.
      If InStr(DataGridView1.Item(1, n).Value, TextBoxFrom.Text) > 0 Then
        DataGridView1.ClearSelection()
        DataGridView1.Rows.Item(n).Cells(1).Selected = True
        GSearch = n
        Exit Sub
      End If
    Next
    'If here: found nothing
    myInfoMsgBox("Not Found")
  End Sub

  'BUTTON NEXT: Find the first string occurrence after the last *Find*
  Private Sub ButtonNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonNext.Click
    Dim n As Integer

    ' Resumes after the last hit. If there is no later match, it restarts from the top, and if
    ' nothing matches at all it shows "Not Found".
    For n = GSearch + 1 To DataGridView1.Rows.Count - 1
      If InStr(DataGridView1.Item(1, n).Value, TextBoxFrom.Text) > 0 Then
        DataGridView1.ClearSelection()
        DataGridView1.Rows.Item(n).Cells(1).Selected = True
        GSearch = n
        Exit Sub
      End If
    Next
    'If here: found nothing: must return to the beginning
    ButtonSearch_Click(sender, e)
  End Sub

  'BUTTON REPLACE: replace all occurence
  Private Sub ButtonReplace_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplace.Click
    Dim n As Integer
    For n = 0 To DataGridView1.Rows.Count - 1
      If InStr(DataGridView1.Item(1, n).Value, TextBoxFrom.Text) > 0 Then
        ' Replace changes every occurrence inside the cell. An empty search string leaves the cell
        ' unchanged.
        DataGridView1.Item(1, n).Value = Replace(DataGridView1.Item(1, n).Value, TextBoxFrom.Text, TextBoxTo.Text)
      End If
    Next
  End Sub

  'BUTTON REPLACE SINGLE: replace only selected cell
  Private Sub ButtonReplaceSingle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonReplaceSingle.Click
    ' MultiSelect is off, so this holds at most one cell. That cell may be in the Initial Text
    ' column, which is then edited too.
    Dim mySL As System.Windows.Forms.DataGridViewSelectedCellCollection = DataGridView1.SelectedCells
    Dim iCount As Integer

    For iCount = 0 To mySL.Count - 1
      If InStr(mySL.Item(iCount).Value, TextBoxFrom.Text) > 0 Then
        mySL.Item(iCount).Value = Replace(mySL.Item(iCount).Value, TextBoxFrom.Text, TextBoxTo.Text)
      End If
    Next
  End Sub

End Class
