' Stand-in for the TelneTia web service (g_telnetia, www.softwarestore.example) and the site host
' (g_solmefen, www.sitehost.example) that NoBrainerNet and PropertyRental call; neither can be had.
' It answers the calls they make, over HttpListener on 127.0.0.1, and keeps what it receives in the
' folder it is given:
'   names.txt                 website names taken, one "name<TAB>user" a line
'   sites\<name>\             each site: DATA files at its root, IMAGES in images\, INCLUDES in includes\
'   telnetia\<name>\          the four documents of the last TelneTia listing post
'   upgrades\                 UpgradeNoBrainer.exe and version.xml (MAIN/VERSION) when an upgrade is held
' Billing: SEATS is 0 for everyone unless SetSeats (a test's own call) records a paid count.

Public Class TelneTiaServer

    Private m_listener As New HttpListener
    Private m_folder As String
    Private m_names As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Private m_seats As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)

    Public Sub New(ByVal port As Integer, ByVal folder As String)
        m_folder = Path.GetFullPath(folder)
        Directory.CreateDirectory(Path.Combine(m_folder, "sites"))
        If File.Exists(NamesFile) Then
            For Each line As String In File.ReadAllLines(NamesFile)
                Dim parts() As String = line.Split(ControlChars.Tab)
                If parts.Length = 2 Then m_names(parts(0)) = parts(1)
            Next
        End If
        m_listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
    End Sub

    Private ReadOnly Property NamesFile() As String
        Get
            Return Path.Combine(m_folder, "names.txt")
        End Get
    End Property

    Public Sub Start()
        m_listener.Start()
        Dim t As New Threading.Thread(AddressOf Listen)
        t.IsBackground = True
        t.Start()
    End Sub

    Public Sub [Stop]()
        m_listener.Stop()
    End Sub

    ''' <summary>Records a paid apartment count for a user; nothing else does.</summary>
    Public Sub SetSeats(ByVal user As String, ByVal seats As Integer)
        SyncLock m_seats
            m_seats(user) = seats
        End SyncLock
    End Sub

    Private Sub Listen()
        While m_listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = m_listener.GetContext()
            Catch ex As Exception
                Exit While
            End Try
            Try
                Answer(ctx)
            Catch ex As Exception
                Try
                    Reply(ctx, 400, "text/plain", Encoding.Default.GetBytes(ex.Message))
                Catch
                End Try
            End Try
        End While
    End Sub

    Private Sub Answer(ByVal ctx As HttpListenerContext)
        Dim req As HttpListenerRequest = ctx.Request
        Dim body As New MemoryStream
        req.InputStream.CopyTo(body)
        Dim text As String = Encoding.Default.GetString(body.ToArray())
        Dim url_path As String = Uri.UnescapeDataString(req.Url.AbsolutePath)
        Select Case url_path.ToLowerInvariant()
            Case "/telnetia/checkversion.aspx"
                ReplyText(ctx, "text/xml", CheckVersion(text))
            Case "/telnetia/getinstall.aspx"
                ReplyText(ctx, "text/plain", GetInstall(req.QueryString("USERNAME"), text))
            Case "/telnetia/sendunitdata.aspx"
                ReplyText(ctx, "text/plain", SendUnitData(req.QueryString("XML_DATA"), body.ToArray(), req.ContentType))
            Case "/telnetia/sendtelnetiadata.aspx"
                ReplyText(ctx, "text/xml", SendTelneTiaData(text))
            Case "/upgrades/upgradenobrainer.exe"
                ServeFile(ctx, Path.Combine(m_folder, "upgrades", "UpgradeNoBrainer.exe"))
            Case Else
                ServeSite(ctx, url_path, req.Url.AbsolutePath)
        End Select
    End Sub

    ' CHECKVERSION (VERSION, USERNAME) -> VERSION of the upgrade held, else the caller's; SEATS paid.
    Private Function CheckVersion(ByVal request As String) As String
        Dim h As Hashtable = ReadMain(request)
        Dim version As String = CStr(h("VERSION"))
        Dim upgrade_file As String = Path.Combine(m_folder, "upgrades", "version.xml")
        If File.Exists(Path.Combine(m_folder, "upgrades", "UpgradeNoBrainer.exe")) And File.Exists(upgrade_file) Then
            version = CStr(ReadMain(File.ReadAllText(upgrade_file))("VERSION"))
        End If
        If version = "" Then version = "0"
        Dim seats As Integer = 0
        SyncLock m_seats
            If CStr(h("USERNAME")) <> "" AndAlso m_seats.ContainsKey(CStr(h("USERNAME"))) Then seats = m_seats(CStr(h("USERNAME")))
        End SyncLock
        Return MainXML("CHECKVERSION", "VERSION", version, "SEATS", CStr(seats))
    End Function

    ' Base64 of a REQUEST with WEBSITE_NAME: a free name is taken for the user, a taken one refused.
    Private Function GetInstall(ByVal user As String, ByVal request As String) As String
        Dim name As String = CStr(ReadMain(Encoding.Default.GetString(Convert.FromBase64String(request)))("WEBSITE_NAME"))
        If Not Regex.IsMatch(name & "", "^[A-Za-z0-9_]+$") Then
            Return "The website name """ & name & """ cannot be used. Choose a name of letters, digits and underscores."
        End If
        SyncLock m_names
            If m_names.ContainsKey(name) Then
                Return "The website name " & name & " is already taken. Choose another name."
            End If
            m_names(name) = user
            File.AppendAllText(NamesFile, name & ControlChars.Tab & user & ControlChars.Lf)
        End SyncLock
        Directory.CreateDirectory(Path.Combine(m_folder, "sites", name))
        Return "The website name is yours."
    End Function

    ' A file posted by WebClient.UploadFile, described by XML_DATA (Base64 of a NEW with USERNAME,
    ' CODE, FILENAME, DIRNAME; "+" sent as " "), is stored in the user's site.
    Private Function SendUnitData(ByVal xml_data As String, ByVal body() As Byte, ByVal content_type As String) As String
        Dim h As Hashtable
        Try
            h = ReadMain(Encoding.Default.GetString(Convert.FromBase64String(Replace(xml_data, " ", "+"))))
        Catch ex As Exception
            Return "THERE WAS AN ERROR: XML_DATA does not decode."
        End Try
        For Each key As String In New String() {"USERNAME", "CODE", "FILENAME", "DIRNAME"}
            If CStr(h(key)) = "" Then Return "THERE WAS AN ERROR: " & key & " is missing."
        Next
        Dim site As String = SiteOf(CStr(h("USERNAME")))
        If site Is Nothing Then Return "THERE WAS AN ERROR: there is no user """ & CStr(h("USERNAME")) & """."
        Dim filename As String = CStr(h("FILENAME"))
        If filename.IndexOfAny("/\".ToCharArray()) >= 0 Or filename = "." Or filename = ".." Then
            Return "THERE WAS AN ERROR: bad file name """ & filename & """."
        End If
        Dim dir As String = Path.Combine(m_folder, "sites", site)
        Select Case UCase(CStr(h("DIRNAME")))
            Case "DATA"
            Case "IMAGES", "INCLUDES"
                dir = Path.Combine(dir, LCase(CStr(h("DIRNAME"))))
            Case Else
                Return "THERE WAS AN ERROR: unknown DIRNAME " & CStr(h("DIRNAME")) & "."
        End Select
        Dim data() As Byte = FilePart(body, content_type)
        If data Is Nothing Then Return "THERE WAS AN ERROR: no file was sent."
        Directory.CreateDirectory(dir)
        File.WriteAllBytes(Path.Combine(dir, filename), data)
        Return "The file " & filename & " was stored."
    End Function

    ' RC_DATA with USERNAME and Base64 ("+" sent as " ") SETTINGS, LOCATIONS, BUILDINGS, APARTMENTS.
    Private Function SendTelneTiaData(ByVal request As String) As String
        Dim h As Hashtable
        Try
            h = ReadMain(request)
        Catch ex As Exception
            Return MainXML("RC_DATA", "ERROR", "TRUE", "ERROR_DETAILS", "The request is not XML.")
        End Try
        Dim site As String = SiteOf(CStr(h("USERNAME")))
        If site Is Nothing Then Return MainXML("RC_DATA", "ERROR", "TRUE", "ERROR_DETAILS", "There is no user """ & CStr(h("USERNAME")) & """.")
        Dim docs As New Dictionary(Of String, Byte())
        For Each key As String In New String() {"SETTINGS", "LOCATIONS", "BUILDINGS", "APARTMENTS"}
            Try
                docs(key) = Convert.FromBase64String(Replace(CStr(h(key)), " ", "+"))
                Dim doc As New XmlDocument
                doc.XmlResolver = Nothing
                doc.LoadXml(Encoding.Default.GetString(docs(key)))
            Catch ex As Exception
                Return MainXML("RC_DATA", "ERROR", "TRUE", "ERROR_DETAILS", key & " does not decode to an XML document.")
            End Try
        Next
        Dim dir As String = Path.Combine(m_folder, "telnetia", site)
        Directory.CreateDirectory(dir)
        For Each key As String In docs.Keys
            File.WriteAllBytes(Path.Combine(dir, key & ".xml"), docs(key))
        Next
        Return MainXML("RC_DATA", "RESULT", "SUCCESS")
    End Function

    ' The site host: the stored files, index.html for a folder; names match in any case, as on the
    ' original Windows host.
    Private Sub ServeSite(ByVal ctx As HttpListenerContext, ByVal url_path As String, ByVal raw_path As String)
        Dim full As String = Path.Combine(m_folder, "sites")
        For Each part As String In url_path.Split("/"c)
            If part = "" Then Continue For
            If part = "." Or part = ".." Or part.Contains("\") Then full = Nothing : Exit For
            full = Find(full, part)
            If full Is Nothing Then Exit For
        Next
        If full IsNot Nothing AndAlso Directory.Exists(full) Then
            If Not raw_path.EndsWith("/") Then
                ctx.Response.AddHeader("Location", raw_path & "/")
                Reply(ctx, 301, "text/plain", New Byte() {})
                Return
            End If
            full = Find(full, "index.html")
        End If
        ServeFile(ctx, full)
    End Sub

    Private Function Find(ByVal dir As String, ByVal name As String) As String
        If Not Directory.Exists(dir) Then Return Nothing
        If File.Exists(Path.Combine(dir, name)) Or Directory.Exists(Path.Combine(dir, name)) Then Return Path.Combine(dir, name)
        For Each entry As String In Directory.GetFileSystemEntries(dir)
            If String.Equals(Path.GetFileName(entry), name, StringComparison.OrdinalIgnoreCase) Then Return entry
        Next
        Return Nothing
    End Function

    Private Sub ServeFile(ByVal ctx As HttpListenerContext, ByVal filename As String)
        If filename Is Nothing OrElse Not File.Exists(filename) Then
            Reply(ctx, 404, "text/plain", Encoding.Default.GetBytes("Not found."))
            Return
        End If
        Dim content_type As String
        Select Case LCase(Path.GetExtension(filename))
            Case ".html", ".htm" : content_type = "text/html"
            Case ".css" : content_type = "text/css"
            Case ".js" : content_type = "application/javascript"
            Case ".jpg", ".jpeg" : content_type = "image/jpeg"
            Case ".gif" : content_type = "image/gif"
            Case ".png" : content_type = "image/png"
            Case Else : content_type = "application/octet-stream"
        End Select
        Reply(ctx, 200, content_type, File.ReadAllBytes(filename))
    End Sub

    ' The website name taken by a user.
    Private Function SiteOf(ByVal user As String) As String
        If user = "" Then Return Nothing
        SyncLock m_names
            For Each entry As KeyValuePair(Of String, String) In m_names
                If String.Equals(entry.Value, user, StringComparison.OrdinalIgnoreCase) Then Return entry.Key
            Next
        End SyncLock
        Return Nothing
    End Function

    ' The file's bytes in a multipart/form-data body (one part, as WebClient.UploadFile sends).
    Private Function FilePart(ByVal body() As Byte, ByVal content_type As String) As Byte()
        Dim m As Match = Regex.Match(content_type & "", "boundary=""?([^"";]+)")
        If Not m.Success Then Return Nothing
        Dim latin As Encoding = Encoding.GetEncoding(28591)
        Dim text As String = latin.GetString(body)
        Dim start As Integer = text.IndexOf("--" & m.Groups(1).Value)
        If start < 0 Then Return Nothing
        start = text.IndexOf(vbCrLf & vbCrLf, start)
        Dim finish As Integer = text.LastIndexOf(vbCrLf & "--" & m.Groups(1).Value)
        If start < 0 Or finish < start + 4 Then Return Nothing
        Return latin.GetBytes(text.Substring(start + 4, finish - start - 4))
    End Function

    ' The MAIN section of an MXML document, its values decoded.
    Private Function ReadMain(ByVal xml As String) As Hashtable
        Dim doc As New XmlDocument
        doc.XmlResolver = Nothing
        doc.LoadXml(xml)
        Dim h As New Hashtable
        If doc.DocumentElement("MAIN") Is Nothing Then Return h
        For Each node As XmlNode In doc.DocumentElement("MAIN").ChildNodes
            h(node.Name) = Regex.Replace(node.InnerText, "%([0-9A-F]{2})", Function(x As Match) ChrW(Convert.ToInt32(x.Groups(1).Value, 16)).ToString())
        Next
        Return h
    End Function

    ' A reply in the form MXML.XML2Hash reads: declaration, root, MAIN; values encoded as MXML does.
    Private Function MainXML(ByVal root As String, ByVal ParamArray pairs() As String) As String
        Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8"" ?>" & vbCrLf & "<" & root & ">" & vbCrLf & "<MAIN>" & vbCrLf)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            sb.Append("<" & pairs(i) & ">")
            For Each c As Char In pairs(i + 1)
                If AscW(c) < 32 Or (AscW(c) >= 91 And AscW(c) <= 96) Or (AscW(c) >= 123 And AscW(c) <= 255) Or "%""&'<>".IndexOf(c) >= 0 Then
                    sb.Append("%" & AscW(c).ToString("X2"))
                Else
                    sb.Append(c)
                End If
            Next
            sb.Append("</" & pairs(i) & ">" & vbCrLf)
        Next
        Return sb.Append("</MAIN>" & vbCrLf & "</" & root & ">" & vbCrLf).ToString()
    End Function

    Private Sub ReplyText(ByVal ctx As HttpListenerContext, ByVal content_type As String, ByVal text As String)
        Reply(ctx, 200, content_type, Encoding.Default.GetBytes(text))
    End Sub

    Private Sub Reply(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal content_type As String, ByVal data() As Byte)
        ctx.Response.StatusCode = status
        ctx.Response.ContentType = content_type
        ctx.Response.ContentLength64 = data.Length
        ctx.Response.OutputStream.Write(data, 0, data.Length)
        ctx.Response.Close()
    End Sub

End Class

Module Program

    ' TelneTia.exe PORT FOLDER: serves on http://127.0.0.1:PORT/ until the process is ended.
    Sub Main(ByVal args() As String)
        If args.Length < 2 Then
            Console.Error.WriteLine("usage: TelneTia.exe PORT FOLDER")
            Environment.Exit(2)
        End If
        Dim server As New TelneTiaServer(CInt(args(0)), args(1))
        server.Start()
        Console.WriteLine("TelneTia stand-in on http://127.0.0.1:" & args(0) & "/, keeping files in " & Path.GetFullPath(args(1)))
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub

End Module
