' Stand-in for the web translation page (a form POST to /translate_t), which can't be reached
' here. It serves on 127.0.0.1 at the port given on its command line and is used as the program's
' http_proxy. Each line is translated word by word from glossary.txt beside it (a header of
' language codes, then one word a line in each language); what it doesn't know comes back as it is.
Module Program

    Private Glossary As String()()

    Sub Main(ByVal args As String())
        Glossary = File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "glossary.txt"), Encoding.UTF8) _
            .Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(";"c)).ToArray()
        Dim server As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        server.Start()
        Console.WriteLine("Translation page on 127.0.0.1:" & args(0))
        Do
            Using client = server.AcceptTcpClient()
                Try
                    Serve(client.GetStream())
                Catch ex As IOException
                End Try
            End Using
        Loop
    End Sub

    Private Sub Serve(ByVal stream As NetworkStream)
        Dim head As New StringBuilder()
        Do Until head.ToString().EndsWith(vbCrLf & vbCrLf)
            Dim b = stream.ReadByte()
            If b < 0 Then Exit Sub
            head.Append(ChrW(b))
        Loop
        Dim lines = head.ToString().Split({vbCrLf}, StringSplitOptions.None)
        Dim request = lines(0).Split(" "c)
        Dim length = lines.Where(Function(l) l.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase)) _
            .Select(Function(l) CInt(l.Substring(15).Trim())).FirstOrDefault()
        Dim body(length - 1) As Byte
        Dim read = 0
        While read < length
            Dim n = stream.Read(body, read, length - read)
            If n = 0 Then Exit While
            read += n
        End While
        Dim target = New Uri(New Uri("http://127.0.0.1/"), request(1)).AbsolutePath
        Dim status = "404 Not Found"
        Dim page = "<html><body>Not Found</body></html>"
        If request(0) = "POST" AndAlso target = "/translate_t" Then
            Dim form = Web.HttpUtility.ParseQueryString(Encoding.UTF8.GetString(body, 0, read), Encoding.UTF8)
            status = "200 OK"
            page = ResultPage(If(form("text"), ""), form("sl"), form("tl"))
        End If
        Dim answer = Encoding.UTF8.GetBytes(page)
        Dim header = Encoding.ASCII.GetBytes("HTTP/1.1 " & status & vbCrLf & "Content-Type: text/html; charset=utf-8" & vbCrLf &
                                             "Content-Length: " & answer.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
        stream.Write(header, 0, header.Length)
        stream.Write(answer, 0, answer.Length)
    End Sub

    ''' <summary>A header row, one row a line with its translation in column 3, then the closing row.</summary>
    Function ResultPage(ByVal text As String, ByVal fromLanguage As String, ByVal toLanguage As String) As String
        Dim page As New StringBuilder("<html><body><table id=""texttable""><tr><th>#</th><th>Text</th><th>Translation</th></tr>")
        Dim n = 0
        For Each line In text.Replace(vbCr, "").Split(CChar(vbLf))
            n += 1
            page.Append("<tr><td>" & n & "</td><td>" & WebUtility.HtmlEncode(line) & "</td><td>" &
                        WebUtility.HtmlEncode(TranslateLine(line, fromLanguage, toLanguage)) & "</td></tr>")
        Next
        page.Append("<tr><td></td><td></td><td>Suggest a better translation</td></tr></table></body></html>")
        Return page.ToString()
    End Function

    Function TranslateLine(ByVal line As String, ByVal fromLanguage As String, ByVal toLanguage As String) As String
        Dim source = Array.IndexOf(Glossary(0), fromLanguage)
        Dim target = Array.IndexOf(Glossary(0), toLanguage)
        If source < 0 OrElse target < 0 Then Return line
        Return Regex.Replace(line, "\p{L}+",
            Function(word)
                Dim entry = Glossary.Skip(1).FirstOrDefault(Function(w) String.Equals(w(source), word.Value, StringComparison.OrdinalIgnoreCase))
                If entry Is Nothing Then Return word.Value
                Dim result = entry(target)
                If Char.IsUpper(word.Value(0)) Then result = Char.ToUpper(result(0)) & result.Substring(1)
                Return result
            End Function)
    End Function

End Module
