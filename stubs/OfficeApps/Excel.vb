' Stand-in for Excel's automation object ("Excel.Application"), which can't be had here: only the
' members MyTranslate.GoogleTranslation calls. A web query really posts its text to the page and
' fills the sheet with the cells of the page's table.

Namespace Excel

    <ProgId("Excel.Application")>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As New Workbooks()

        Public ReadOnly Property Application As Application
            Get
                Return Me
            End Get
        End Property

        Public Sub Quit()
            Workbooks.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Inherits OneBasedList(Of Workbook)

        Public Overloads Function Add() As Workbook
            Dim book As New Workbook()
            MyBase.Add(book)
            Return book
        End Function
    End Class

    Public Class Workbook
        Public ReadOnly Property Sheets As New Sheets()

        Public Sub New()
            Sheets.Add()
        End Sub
    End Class

    Public Class Sheets
        Inherits OneBasedList(Of Worksheet)

        Public Overloads Function Add() As Worksheet
            Dim sheet As New Worksheet()
            MyBase.Add(sheet)
            Return sheet
        End Function
    End Class

    Public Class Worksheet
        Friend ReadOnly Values As New Dictionary(Of String, Object)
        Public ReadOnly Property QueryTables As New QueryTables()

        ''' <summary>A cell given as "A1": column letters, then the row.</summary>
        Public ReadOnly Property Range(ByVal address As String) As Range
            Get
                ' Only a single cell such as "B3" is understood. Excel also takes areas like
                ' "A1:C3" and named ranges; here those leave column 0 and make CInt fail on an
                ' empty row string.
                Dim m = Regex.Match(address.ToUpperInvariant(), "^([A-Z]+)([0-9]+)$")
                Dim column = 0
                For Each letter In m.Groups(1).Value
                    column = column * 26 + (AscW(letter) - AscW("A"c) + 1)
                Next
                Return New Range(Me, CInt(m.Groups(2).Value), column)
            End Get
        End Property

        Public ReadOnly Property Cells(ByVal row As Integer, ByVal column As Integer) As Range
            Get
                Return New Range(Me, row, column)
            End Get
        End Property
    End Class

    Public Class Range
        Friend ReadOnly Sheet As Worksheet
        Friend ReadOnly Row As Integer
        Friend ReadOnly Column As Integer

        Friend Sub New(ByVal sheet As Worksheet, ByVal row As Integer, ByVal column As Integer)
            Me.Sheet = sheet
            Me.Row = row
            Me.Column = column
        End Sub

        ''' <summary>An empty cell reads Nothing.</summary>
        Public Property Value As Object
            Get
                Dim v As Object = Nothing
                Sheet.Values.TryGetValue(Row & "," & Column, v)
                Return v
            End Get
            Set(ByVal v As Object)
                If v Is Nothing OrElse v.ToString() = "" Then
                    Sheet.Values.Remove(Row & "," & Column)
                Else
                    Sheet.Values(Row & "," & Column) = v
                End If
            End Set
        End Property
    End Class

    Public Class QueryTables
        ''' <summary>
        ''' The new table is not kept. Unlike Excel's QueryTables, the collection never grows and
        ''' has no Count or Item.
        ''' </summary>
        Public Function Add(ByVal Connection As String, ByVal Destination As Range) As QueryTable
            Return New QueryTable(Connection, Destination)
        End Function
    End Class

    Public Class QueryTable
        Private ReadOnly Connection As String
        Private ReadOnly Destination As Range
        Public Property PostText As String
        Public Property Name As String
        Public Property WebDisableDateRecognition As Boolean
        Public Property RefreshOnFileOpen As Boolean
        Public Property WebFormatting As Integer
        Public Property BackgroundQuery As Boolean
        Public Property WebSelectionType As Integer
        Public Property WebTables As String
        Public Property SaveData As Boolean
        Public Property AdjustColumnWidth As Boolean

        Friend Sub New(ByVal connection As String, ByVal destination As Range)
            Me.Connection = connection
            Me.Destination = destination
        End Sub

        ''' <summary>
        ''' Posts PostText as a form to the connection's URL and fills the sheet, from the destination
        ''' cell on, with the rows and cells of the HTML table whose id is WebTables.
        ''' </summary>
        Public Sub Refresh(Optional ByVal BackgroundQuery As Boolean = True)
            ' Runs synchronously whatever BackgroundQuery says, whereas Excel returns as soon as
            ' the query is submitted when it is True. Name, WebFormatting, WebSelectionType,
            ' AdjustColumnWidth, SaveData and the other settings are stored but never read.
            Dim page As String
            Using client As New WebClient()
                client.Encoding = Text.Encoding.UTF8
                client.Headers(HttpRequestHeader.ContentType) = "application/x-www-form-urlencoded"
                page = client.UploadString(Regex.Replace(Connection, "^URL;", ""), "POST", PostText)
            End Using
            ' WebTables is matched as one table id. Excel also takes a comma-separated list of
            ' table names or index numbers.
            Dim table = Regex.Match(page, "<table[^>]*\bid=""" & Regex.Escape(WebTables) & """[^>]*>(.*?)</table>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            If Not table.Success Then Throw New InvalidOperationException("No table '" & WebTables & "' in the page")
            Dim r = Destination.Row
            For Each row As Match In Regex.Matches(table.Groups(1).Value, "<tr[^>]*>(.*?)</tr>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                Dim c = Destination.Column
                For Each cell As Match In Regex.Matches(row.Groups(1).Value, "<t[dh][^>]*>(.*?)</t[dh]>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                    Destination.Sheet.Cells(r, c).Value = WebUtility.HtmlDecode(Regex.Replace(cell.Groups(1).Value, "<[^>]*>", ""))
                    c += 1
                Next
                r += 1
            Next
        End Sub
    End Class

End Namespace
