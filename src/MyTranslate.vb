''' <summary>
''' Helper routines for a translation tool: GoogleTranslation drives a hidden Excel instance to post
''' text to a web translation page, reads the answer back from the sheet and cleans it with
''' Monreplace, which swaps listed character sequences for single characters or punctuation.
''' ExtractDisplayed and InsertDisplayed work as a pair: the first cuts the displayable core out of
''' a string and reports its bounds through ByRef arguments, the second puts new text back between
''' the untouched characters outside those bounds. InsertBlanc copies a source string's leading and
''' trailing spaces around another string, and the rest split paths and percent-encode text.
''' Monreplace and GoogleTranslation share state on InitForm.
''' </summary>
Module MyTranslate
    ''' <summary>
    ''' Each Replace works on the result of the one before, so order matters: once an earlier line
    ''' has consumed a search string, a later line with the same search string finds nothing.
    ''' </summary>
    Public Function Monreplace(MaChaine As String) As String

        'Function de remplacement des codes pour récupérer les caractères spéciaux

        monreplace = MaChaine

        monreplace = Replace(monreplace, "Å ", "?")
        monreplace = Replace(monreplace, "Å¡", "?")
        monreplace = Replace(monreplace, "Å'", "?")
        monreplace = Replace(monreplace, "Ã€", "À")
        monreplace = Replace(monreplace, "Å¸", "?")
        monreplace = Replace(monreplace, "Ã¿", "ÿ")
        monreplace = Replace(monreplace, "Ã?", "À")
        monreplace = Replace(monreplace, "Ã ", "à")
        monreplace = Replace(monreplace, "Ã?", "Á")
        monreplace = Replace(monreplace, "Ã¡", "á")
        monreplace = Replace(monreplace, "Ã?", "Â")
        monreplace = Replace(monreplace, "Ã¢", "â")
        monreplace = Replace(monreplace, "Ã?", "Ã")
        monreplace = Replace(monreplace, "Ã£", "ã")
        monreplace = Replace(monreplace, "Ã?", "Ä")
        monreplace = Replace(monreplace, "Ã¤", "ä")
        monreplace = Replace(monreplace, "Ã?", "Å")
        monreplace = Replace(monreplace, "Ã¥", "å")
        monreplace = Replace(monreplace, "Ã?", "Æ")
        monreplace = Replace(monreplace, "Ã¦", "æ")
        monreplace = Replace(monreplace, "Ã?", "Ç")
        monreplace = Replace(monreplace, "Ã§", "ç")
        monreplace = Replace(monreplace, "Ã?", "È")
        monreplace = Replace(monreplace, "Ã¨", "è")
        monreplace = Replace(monreplace, "Ã‰", "É")
        monreplace = Replace(monreplace, "Ã?", "É")
        monreplace = Replace(monreplace, "Ã©", "é")
        monreplace = Replace(monreplace, "Ã?", "Ê")
        monreplace = Replace(monreplace, "Ãª", "ê")
        monreplace = Replace(monreplace, "Ã?", "Ë")
        monreplace = Replace(monreplace, "Ã«", "ë")
        monreplace = Replace(monreplace, "Ã?", "Ì")
        monreplace = Replace(monreplace, "Ã¬", "ì")
        monreplace = Replace(monreplace, "Ã?", "Í")
        monreplace = Replace(monreplace, "Ã" & ChrW(&HAD), "í")
        monreplace = Replace(monreplace, "Ã?", "Î")
        monreplace = Replace(monreplace, "Ã®", "î")
        monreplace = Replace(monreplace, "Ã?", "Ï")
        monreplace = Replace(monreplace, "Ã¯", "ï")
        monreplace = Replace(monreplace, "Ã?", "Ð")
        monreplace = Replace(monreplace, "Ã°", "ð")
        monreplace = Replace(monreplace, "Ã'", "Ñ")
        monreplace = Replace(monreplace, "Ã±", "ñ")
        monreplace = Replace(monreplace, "Ã'", "Ò")
        monreplace = Replace(monreplace, "Ã²", "ò")
        monreplace = Replace(monreplace, "Ã³", "ó")
        monreplace = Replace(monreplace, "Ã´", "ô")
        monreplace = Replace(monreplace, "Ã?", "Õ")
        monreplace = Replace(monreplace, "Ãµ", "õ")
        monreplace = Replace(monreplace, "Ã?", "Ö")
        monreplace = Replace(monreplace, "Ã?", "Ø")
        monreplace = Replace(monreplace, "Ã¸", "ø")
        monreplace = Replace(monreplace, "Ã?", "Ù")
        monreplace = Replace(monreplace, "Ã¹", "ù")
        monreplace = Replace(monreplace, "Ã?", "Ú")
        monreplace = Replace(monreplace, "Ãº", "ú")
        monreplace = Replace(monreplace, "Ã?", "Û")
        monreplace = Replace(monreplace, "Ã»", "û")
        monreplace = Replace(monreplace, "Ã?", "Ü")
        monreplace = Replace(monreplace, "Ã¼", "ü")
        monreplace = Replace(monreplace, "Ã?", "Ý")
        monreplace = Replace(monreplace, "Ã½", "ý")
        monreplace = Replace(monreplace, "Ã?", "Þ")
        monreplace = Replace(monreplace, "Ã¾", "þ")
        monreplace = Replace(monreplace, "Ã?", "ß")

        ' These search strings are two or three characters long, and the ellipsis line turns one
        ' character into three dots, so the result can be shorter or longer than the input.
        monreplace = Replace(monreplace, "â€™", "'")
        monreplace = Replace(monreplace, "Â ", " ")
        monreplace = Replace(monreplace, "Â»", "»")
        monreplace = Replace(monreplace, "Â«", "«")
        monreplace = Replace(monreplace, "â€¦", "...")
        monreplace = Replace(monreplace, "â‚¬", "€")
        monreplace = Replace(monreplace, "Â§", "§")


        ' Applies only when InitForm.GTypeTranslation is "ppt"; because it runs last, a "?"
        ' produced by the earlier lines and followed by a space is also turned into a vertical
        ' tab.
        If InitForm.GTypeTranslation = "ppt" Then monreplace = Replace(monreplace, "? ", vbVerticalTab)

    End Function

    ''' <summary>
    ''' Keeps what follows the separator position that Max picks from the last backslash and last
    ''' slash, e.g. "C:\a/b.txt" gives "b.txt"; with no separator the whole string comes back.
    ''' </summary>
    Public Function GetFileNameFromPath(sPath As String) As String
        'extract filename
        GetFileNameFromPath = Right(sPath, Len(sPath) - Max(InStrRev(sPath, "\"), InStrRev(sPath, "/")))
    End Function

    ''' <summary>
    ''' Keeps everything up to and including that same separator, e.g. "C:\a/b.txt" gives "C:\a/",
    ''' and an empty string when there is no separator.
    ''' </summary>
    Public Function GetPathFromPath(sPath As String) As String
        'extract path
        GetPathFromPath = Left(sPath, Max(InStrRev(sPath, "\"), InStrRev(sPath, "/")))
    End Function

    Public Function Get2007Complement(sPath As String) As String
        Dim Valeur As String = ""

        ' Only a lowercase final "x" counts: "deck.pptx" gives ".ppt", while "deck.ppt" or
        ' "deck.PPTX" give the empty string.
        If Right(sPath, 1) = "x" Then Valeur = ".ppt"

        Return Valeur
    End Function

    ''' <summary>
    ''' Builds a form-style encoding character by character: letters A-Z, a-z and digits pass
    ''' through, a space becomes "+", codes 145/146 become %27, 171/187 become %22, 160 becomes %20,
    ''' and anything else becomes "%" plus the last two hex digits of Asc, so "-" (45) gives "%2D"
    ''' and a tab (9) gives "%09".
    ''' </summary>
    Public Function UrlEncode(stTexte As String) As String


        '-------------------------------------------------------------------------------
        'Permet de gérer les espaces et les apostrophe lors des traductions de texte
        '------------------------------------------------------------------------------
        Dim i As Long
        Dim buf As String
        Dim ret As String
        Dim code As Integer

        ' Asc returns the code in the current ANSI code page, so the numeric tests and the hex
        ' output for accented letters depend on the machine's locale.
        For i = 1 To Len(stTexte)
            '--- Récupérer le caractère
            buf = Mid$(stTexte, i, 1)
            '--- Récupérer le code ASCII du caractère
            code = Asc(Mid(stTexte, i, 1))

            '--- Si c'est une lettre non acentuée
            If InStr(1, "abcdefghijklmnopqrstuvwxyzABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789", buf) > 0 Then
                ret = ret & buf

            ElseIf buf = " " Then
                '--- Si c'est un espace, remplacer par +
                ret = ret & "+"
            ElseIf code = 145 Or code = 146 Then
                '--- Si c'est une apostrophe, remplacer par %27
                ret = ret & "%27"
            ElseIf code = 171 Or code = 187 Then
                '--- Si c'est des guillemets français, remplacer par %22
                ret = ret & "%22"
            ElseIf code = 160 Then
                '--- Si c'est un espace insécable, remplacer par %20
                ret = ret & "%20"
            Else
                '--- Sinon, remplacer par %XX où xx est la valeur Hexadécimale
                ret = ret & "%" & Right$("0" & Hex(Asc(buf)), 2)
            End If
        Next
        ' For an empty input the loop never runs and ret is never assigned, so Nothing is
        ' returned.
        UrlEncode = ret
    End Function

    ''' <summary>
    ''' Returns the text from the first to the last displayable character and sets debut to its
    ''' start and fin to one past its end, for InsertDisplayed to reuse.
    ''' </summary>
    Public Function ExtractDisplayed(ByVal sString As String, ByRef debut As Long, ByRef fin As Long) As String
        Dim ichar As Long
        Dim teschars As Integer

        For ichar = 1 To Len(sString)
            ' Asc reads only the first character of the two-character Mid; a character counts as
            ' displayable when its code is 32 or more, not 127, and outside 129-144 and 147-159.
            teschars = Asc(Mid$(sString, ichar, 2))
            If teschars >= 32 And teschars <> 127 And (teschars <= 128 Or teschars >= 145) And _
            (teschars <= 146 Or teschars >= 160) Then Exit For
        Next

        ' No displayable character at all: empty result and both bounds set to 0.
        If ichar > Len(sString) Then
            ExtractDisplayed = ""
            debut = 0
            fin = 0
            Exit Function
        End If

        debut = ichar

        ' fin keeps moving to one past each displayable character, so non-displayable characters
        ' between displayable ones stay inside the result.
        For ichar = debut To Len(sString)
            teschars = Asc(Mid$(sString, ichar, 2))
            If teschars >= 32 And teschars <> 127 And (teschars <= 128 Or teschars >= 145) And _
               (teschars <= 146 Or teschars >= 160) Then fin = ichar + 1
        Next
        ' Example: CR & "ab" & CR gives debut 2, fin 4 and returns Mid(s, 2, 2) = "ab".
        ExtractDisplayed = Mid$(sString, debut, fin - debut)
    End Function

    ''' <summary>
    ''' Rebuilds iString with the span debut..fin-1 replaced by sString, keeping the prefix and
    ''' suffix ExtractDisplayed left out.
    ''' </summary>
    Public Function InsertDisplayed(ByVal sString As String, ByVal iString As String, ByVal debut As Long, ByVal fin As Long) As String
        If debut > 1 Then
            InsertDisplayed = Mid$(iString, 1, debut - 1)
        End If

        ' With the earlier bounds 2 and 4, this appends Mid(iString, 4, 1), the trailing CR; with
        ' debut and fin both 0 the prefix is skipped and Max(fin, 1) makes the whole of iString
        ' follow sString.
        InsertDisplayed = InsertDisplayed & sString & Mid$(iString, LibCommon.Max(fin, 1), Len(iString) - fin + 1)
    End Function

    ''' <summary>
    ''' Counts the leading (posdebut) and trailing (posfin) spaces of FromString and wraps the
    ''' trimmed ToString in the same number of spaces.
    ''' </summary>
    Public Function InsertBlanc(ByVal FromString As String, ByVal ToString As String) As String
        Dim ichar As Integer = 0
        Dim teschar As String
        Dim posdebut As Integer
        Dim posfin As Integer
        posfin = 0
        teschar = Mid(FromString, posdebut + 1, 1)
        While posdebut < Len(FromString) And teschar = " "
            teschar = Mid(FromString, posdebut + 1, 1)
            If teschar <> " " Then Exit While
            posdebut = posdebut + 1
        End While

        ' When FromString is all spaces, posdebut already equals its length and the trailing count
        ' stays 0, so those spaces are not counted twice; an empty FromString also lands here and
        ' adds no spaces.
        If posdebut <> Len(FromString) Then
            ichar = Len(FromString)

            While ichar > 0
                teschar = Mid(FromString, ichar, 1)
                If teschar <> " " Then Exit While
                ichar = ichar - 1
                posfin = posfin + 1
            End While
        End If

        InsertBlanc = ""
        ichar = 0
        While ichar < posdebut
            InsertBlanc = InsertBlanc & " "
            ichar = ichar + 1
        End While
        ' Example: FromString "  ab " gives posdebut 2 and posfin 1, so ToString " xy" becomes "
        ' xy ".
        InsertBlanc = InsertBlanc & Trim(ToString)
        ichar = 0
        While ichar < posfin
            InsertBlanc = InsertBlanc & " "
            ichar = ichar + 1
        End While
    End Function

    ''' <summary>
    ''' Posts the text and language codes to the translate_t page through an Excel web query,
    ''' collects column C from row 2 down, cleans it with Monreplace and moves InitForm.ProgressBar2
    ''' through 10, 40, 60 and 100 before resetting it to 0.
    ''' </summary>
    Public Function GoogleTranslation(MyString As String, LFrom As String, LTo As String) As String
        'fonction de récupération de la traduction du coté de google
        Dim res As String
        Dim j As Integer
        Dim t As String
        Dim encoded As String
        Dim xlapp As Object


        ' Late-bound COM automation, so Excel must be installed and every call below is resolved
        ' at run time.
        xlapp = CreateObject("Excel.Application")
        InitForm.ProgressBar2.Value = 10
        'On prépare une feuille pour recevoir les datas
        xlapp.visible = False
        xlapp.DisplayAlerts = False
        xlapp.Workbooks.Add()
        ' Makes sure sheet 1 exists before the query table and the cell reads refer to it.
        If xlapp.Workbooks(1).sheets.count < 1 Then xlapp.Workbooks(1).sheets.add() 'Au cas ou il n'y aurait pas de feuille dans le classeur

        ' Uses the .NET UTF-8 encoder rather than this module's UrlEncode, so accented characters
        ' are sent as UTF-8 byte escapes.
        encoded = System.Web.HttpUtility.UrlEncode(MyString, System.Text.Encoding.UTF8)
        MyString = "text=" & encoded & "&sl=" & LFrom & "&tl=" & LTo 'Chaine de traduction
        'On paramètre la feuille du temp pour aller capturer le résultat
        With xlapp.Workbooks(1).sheets(1).QueryTables.Add( _
                           Connection:="URL;http://translate.google.com/translate_t", _
                           Destination:=xlapp.Workbooks(1).sheets(1).Range("A1"))
            .PostText = MyString
            .Name = "Translation google"
            .WebDisableDateRecognition = True
            .RefreshOnFileOpen = False
            .WebFormatting = 3
            .BackgroundQuery = True 'On utilise les appels en background
            .WebSelectionType = 3
            .WebTables = "texttable"
            .SaveData = True
            .AdjustColumnWidth = True
            ' Refresh with BackgroundQuery:=False waits for the download, so the cells are filled
            ' before they are read below.
            .Refresh(BackgroundQuery:=False)
        End With
        InitForm.ProgressBar2.Value = 40
        Application.DoEvents()
        ' Rows are joined with CRLF until a cell equals "Suggest a better translation", which is
        ' left out; if that text never appears, reading stops after row 10000.
        j = 2

        res = xlapp.Workbooks(1).sheets(1).Cells(j, 3).Value
        'On scanne le résultat (j pour la ligne 2 colonne 3 du résultat)

        While res <> "Suggest a better translation" And j <= 10000
            If j = 2 Then
                t = xlapp.Workbooks(1).sheets(1).Cells(j, 3).Value
            Else
                t = t & vbCrLf & xlapp.Workbooks(1).sheets(1).Cells(j, 3).Value()
            End If

            j = j + 1
            res = xlapp.Workbooks(1).sheets(1).Cells(j, 3).Value

        End While
        InitForm.ProgressBar2.Value = 60
        t = Monreplace(t)
        InitForm.ProgressBar2.Value = 100
        ' Quits the Excel instance so the hidden process and its unsaved workbook do not stay
        ' open.
        xlapp.Application.Quit()
        xlapp = Nothing
        InitForm.ProgressBar2.Value = 0
        Return t

    End Function

End Module
