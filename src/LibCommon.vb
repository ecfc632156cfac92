Imports System.Management
Imports System.Xml
Imports System.Net
Imports System.Web
Imports System.IO
Module LibCommon
    ''' <summary>
    ''' Arguments are untyped Objects, so the comparison is late-bound. On a tie the first argument
    ''' is returned. MyDes uses this to size its loop to the longer of its two strings.
    ''' </summary>
    Function Max(ByVal a, ByVal b)
        If a < b Then
            Max = b
        Else
            Max = a
        End If
    End Function

    ''' <summary>
    ''' On a tie the second argument is returned.
    ''' </summary>
    Function Min(ByVal a, ByVal b)
        If a < b Then
            Min = a
        Else
            Min = b
        End If
    End Function

    Public Function FileExists(ByVal strFileName As String) As Boolean
        ' If the file exists then no error is thrown
        ' and the value true is returned
        ' If the file doesn't exist then an error is thrown
        ' and the value false is returned from error trapping routine
        On Error GoTo ErrorHandler
        Dim temp As Date
        temp = FileDateTime(strFileName)
        Return True
ErrorHandler:
        Return False
    End Function

    ''' <summary>
    ''' This box and the two below it appear only when InitForm.GInteractiveMode is set. Otherwise
    ''' the message is dropped silently, so callers cannot rely on the user having seen it.
    ''' </summary>
    Public Sub myWarningMsgBox(ByVal Message As String)
        If InitForm.GInteractiveMode Then
            MessageBox.Show(Message & vbCrLf & vbCrLf & "Some questions, read FAQ and Doc" & vbCrLf & "http://www.product-help.example", "Translation Warning", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
        End If
    End Sub

    Public Sub myBugMsgBox(ByVal Message As String)
        If InitForm.GInteractiveMode Then
            MessageBox.Show(Message & vbCrLf & vbCrLf & "If you think there is a bug" & vbCrLf & "Send it and/or read FAQ" & vbCrLf & "http://www.product-help.example", "Translation Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
        End If
    End Sub

    Public Sub myInfoMsgBox(ByVal Message As String)
        If InitForm.GInteractiveMode Then
            MessageBox.Show(Message, "Translation message", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1, MessageBoxOptions.RightAlign, False)
        End If
    End Sub

    ''' <summary>
    ''' DoEvents runs first and Refresh repaints InitForm at once, so the new status text shows even
    ''' while the caller keeps the UI thread busy.
    ''' </summary>
    Public Sub WaitBoxMessage(ByVal message As String)
        Application.DoEvents()
        InitForm.StatusLabel.Text = message
        InitForm.Refresh()
    End Sub

    Public Sub myDisableObjects()
        myBehaviourObjects(False)
    End Sub

    Public Sub myEnableObjects()
        myBehaviourObjects(True)
    End Sub

    ''' <summary>
    ''' Sets the listed InitForm buttons to the same state together. myDisableObjects and
    ''' myEnableObjects are thin wrappers for the two values.
    ''' </summary>
    Public Sub myBehaviourObjects(ByVal myBool As Boolean)
        InitForm.Button1.Enabled = myBool
        InitForm.Button3.Enabled = myBool
        InitForm.Button4.Enabled = myBool
        InitForm.Button5.Enabled = myBool
        InitForm.Button6.Enabled = myBool
        InitForm.Button7.Enabled = myBool
    End Sub

    ''' <summary>
    ''' Each listed character becomes an asterisk, and all other characters, including existing
    ''' asterisks, are kept. For example "a(b)?" gives "a*b**".
    ''' </summary>
    Public Function ReplaceSpecificCar(ByVal MaChaine As String) As String
        Dim sname As String
        sname = MaChaine
        sname = Replace(sname, "?", "*")
        sname = Replace(sname, "[", "*")
        sname = Replace(sname, "]", "*")
        sname = Replace(sname, "(", "*")
        sname = Replace(sname, ")", "*")
        sname = Replace(sname, "<", "*")
        sname = Replace(sname, ">", "*")
        sname = Replace(sname, "!", "*")
        sname = Replace(sname, "-", "*")
        sname = Replace(sname, "{", "*")
        sname = Replace(sname, ",", "*")
        sname = Replace(sname, "}", "*")
        sname = Replace(sname, "@", "*")
        ReplaceSpecificCar = sname
    End Function

    ''' <summary>
    ''' Shows the serial only in interactive mode, because it goes through myInfoMsgBox.
    ''' </summary>
    Public Sub MyGetHostId()
        myInfoMsgBox(GetPhysicalDriveSerialNumber())
    End Sub


    ''' <summary>
    ''' Keeps only the digits of the first motherboard serial. If the result still equals the
    ''' "00000000" default, it falls back to the first BIOS serial. ID and bSepar are not read. Any
    ''' WMI error is swallowed, so a failed lookup returns the default. A serial with no digits
    ''' gives an empty result, which differs from the default, so the BIOS query is then skipped.
    ''' </summary>
    Function GetPhysicalDriveSerialNumber(Optional ByVal ID As Int32 = 0, Optional ByVal bSepar As Boolean = False) As String
        Dim sSerialNumber As String = "00000000"

        Try
            ' Get Serial Number from first motherboard
            Dim _res = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BaseBoard"), _
                _obj As System.Management.ManagementObject
            For Each _obj In _res.Get()
                Dim _temp As String = _obj.GetPropertyValue("SerialNumber").ToString
                If _temp Is Nothing Then Exit For
                _temp = _temp.Trim
                sSerialNumber = GetOnlyNumbers(_temp)
                ' Only the first object returned by the query is used.
                Exit For
            Next

        Catch ex As Exception
        End Try

        If sSerialNumber = "00000000" Then
            ' Get the serial number of the bios
            Try
                Dim _res = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_BIOS"), _
                    _obj As System.Management.ManagementObject

                For Each _obj In _res.Get()
                    Dim _temp As String = _obj.GetPropertyValue("SerialNumber").ToString
                    If _temp Is Nothing Then Exit For
                    _temp = _temp.Trim
                    sSerialNumber = GetOnlyNumbers(_temp)
                    Exit For
                Next

            Catch ex As Exception
            End Try
        End If

        Return sSerialNumber
    End Function

    ''' <summary>
    ''' Walks the string one character at a time with 1-based Mid and keeps the ASCII digits 0-9.
    ''' For example "AB-12 3C" gives "123". If no digit is found, the result stays vbNullString.
    ''' </summary>
    Private Function GetOnlyNumbers(ByVal sStr As String) As String
        Dim myChar As String
        Dim myString As String = vbNullString
        Dim iLen As Long

        For iLen = 1 To Len(sStr)
            myChar = Mid$(sStr, iLen, 1)
            If InStr(1, "0123456789", myChar) > 0 Then
                myString = myString & myChar
            End If
        Next

        GetOnlyNumbers = myString
    End Function

    ''' <summary>
    ''' Runs the startup licence check. If either registry value is absent, InitForm is disabled and
    ''' the License form is shown so the user can enter a key. Otherwise the stored key must equal
    ''' MyDes(stored licence, machine serial), and a mismatch warns and exits the application.
    ''' </summary>
    Public Sub CheckSecurity()

        Dim MyHostLicence As String = Nothing
        Dim MyHostLicence2 As String = Nothing
        Dim MyHostKey As String = Nothing
        Dim MyCalculHostKey As String = Nothing

        MyHostLicence2 = Nothing
        MyHostLicence2 = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TranslateWP", "License", Nothing)
        ' In VB string comparison an empty string equals Nothing, so an empty stored value also
        ' counts as missing.
        If MyHostLicence2 = Nothing Then
            InitForm.Enabled = False
            License.Visible = True
        Else
            MyHostKey = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\TranslateWP", "Key", Nothing)
            If MyHostKey = Nothing Then
                InitForm.Enabled = False
                License.Visible = True
            Else
                MyHostLicence = GetPhysicalDriveSerialNumber(0)
                MyCalculHostKey = MyDes(MyHostLicence2, MyHostLicence)
                If MyHostKey = MyCalculHostKey Then
                    InitForm.Enabled = True
                    InitForm.GFunction = True
                Else
                    myWarningMsgBox("Invalid Key")
                    Application.Exit()
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Produces one decimal digit per position, up to the length of the longer input. Each digit is
    ''' (L + S + K) Mod 10, where L comes from the fixed letter pool, S from the licence and K from
    ''' the serial. Past the end of its string, S and K use the pool character and then 127 or 130,
    ''' and L uses 345 past the pool. If both inputs are empty, the loop does not run and the result
    ''' is Nothing.
    ''' </summary>
    Public Function MyDes(ByVal LNumber As String, ByVal SNumber As String) As String
        Dim i, LChar, SChar, KChar As Integer
        Dim CrytKey As String = Nothing
        For i = 0 To Max(Len(LNumber), Len(SNumber)) - 1
            If i < Len("LETTER_POOL_PLACEHOLDER") Then
                ' Mid returns the rest of the string from i + 1, and Asc takes its first
                ' character's code.
                LChar = Asc(Mid("LETTER_POOL_PLACEHOLDER", i + 1))
            Else
                LChar = 345
            End If

            If i < Len(LNumber) Then
                SChar = Asc(Mid(LNumber, i + 1))
            ElseIf i < Len("LETTER_POOL_PLACEHOLDER") Then
                SChar = Asc(Mid("LETTER_POOL_PLACEHOLDER", i + 1))
            Else
                SChar = 127
            End If

            If i < Len(SNumber) Then
                KChar = Asc(Mid(SNumber, i + 1))
            ElseIf i < Len("LETTER_POOL_PLACEHOLDER") Then
                KChar = Asc(Mid("LETTER_POOL_PLACEHOLDER", i + 1))
            Else
                KChar = 130
            End If
            SChar = SChar + KChar + LChar
            ' The sum is never negative, so the remainder is 0-9. For example, codes 65, 49 and 55
            ' sum to 169, giving 9, and Chr(48 + 9) appends "9".
            SChar = SChar Mod 10
            CrytKey &= Chr(48 + SChar)
        Next i
        MyDes = CrytKey

    End Function

    ''' <summary>
    ''' Requests a key from the licence service, with L and S appended to the query string without
    ''' encoding. The reply is read as flat XML, and each text node is assigned by the last element
    ''' name seen.
    ''' </summary>
    Public Function MyGetKey(ByVal LNumber As String, ByVal SNumber As String) As String

        Dim r As New WebClient
        Dim fResult As String
        Dim fName = ""

        Dim mode = "ko"
        Dim myKey = ""
        Dim myLicence = ""

        r.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")
        fResult = "http://www.product-help.example/app/index.php/license_mngt/getkey" & "?L=" & LNumber & "&S=" & SNumber
        Try
            Using myStream As Stream = r.OpenRead(fResult)

                Dim xmlreader As New XmlTextReader(myStream)
                Try
                    ' With no resolver, DTDs and external entities referenced by the reply are not
                    ' fetched.
                    xmlreader.XmlResolver = Nothing
                    xmlreader.WhitespaceHandling = WhitespaceHandling.None

                    While xmlreader.Read()
                        Select Case xmlreader.NodeType
                            ' get element name from XmlNodeType.Element Case
                            Case XmlNodeType.Element
                                ' The element name is kept until the next element starts. Text
                                ' belongs to status, license or key only when that element was the
                                ' most recent one opened.
                                fName = xmlreader.Name

                            Case XmlNodeType.Text
                                Select Case fName
                                    Case "status"
                                        mode = xmlreader.Value
                                    Case "license"
                                        myLicence = xmlreader.Value
                                    Case "key"
                                        myKey = xmlreader.Value

                                    Case Else
                                        ' keep the default mode value

                                End Select

                            Case XmlNodeType.CDATA
                            Case XmlNodeType.ProcessingInstruction
                            Case XmlNodeType.Comment
                            Case XmlNodeType.XmlDeclaration
                            Case XmlNodeType.Document
                            Case XmlNodeType.DocumentType
                        End Select

                    End While
                Finally
                    xmlreader.Close()
                End Try

            End Using
        Catch e As System.Exception

        End Try
        ' Mode stays "ko" when the request or parsing throws, because the exception is swallowed
        ' above. The key is returned only if the status is not "ko" and the echoed licence equals
        ' LNumber. Both other branches warn and exit the application.
        If mode = "ko" Then
            myWarningMsgBox("Sorry, This License is not valid")
            Application.Exit()
        ElseIf myLicence = LNumber Then
            MyGetKey = myKey
        Else
            myWarningMsgBox("Sorry, this License is not valid")
            Application.Exit()
        End If

    End Function
    ''' <summary>
    ''' Starts or attaches to PowerPoint through late-bound COM. Val reads the leading number of its
    ''' Version string, so for example "16.0" becomes 16.
    ''' </summary>
    Public Function GetOfficeVersion() As Integer
        Dim oApp = CreateObject("Powerpoint.Application")
        Dim ofcversion As Integer = 0
        ofcversion = CInt(Val(oApp.Version.ToString))
        ' PowerPoint runs as one instance, so this may be the user's own session: it is quit only
        ' when no presentation is open in it.
        If oApp.Presentations.Count = 0 Then oApp.Quit()
        oApp = Nothing
        Return ofcversion

    End Function
End Module
