' Stand-in for W2B's own web server (collection, app info, update, ping, thumbnails, suggestions,
' error reports, webcam images) so the program runs here. Start: mono W2BServer.exe PORT [DATADIR]
' The webcams come from webcams.txt beside the program, the settings from DATADIR/server.ini,
' which is read again at every request. Suggestions and reports go to DATADIR/newcams.txt and
' DATADIR/reports.txt.

Module Program

    Class Webcam
        Public Id, Title, Info, ImageUrl, Homepage, Logo, OpSite, Interval, Thumb, OpCode As String
    End Class

    ' The image that needs HTTP Basic authentication (auth_user / auth_password).
    Private Const ProtectedImage As String = "/cams/privat.jpg"
    ' The image served beside the collection, in no entry.
    Private Const ExtraImage As String = "/cams/extra.jpg"
    Private Const UpdatePath As String = "files/w2b_update.exe"

    Private ReadOnly Defaults As New Dictionary(Of String, String) From {
        {"version", "3.3.1.1"},
        {"msg", "Neue Version mit Fehlerkorrekturen und schnellerem Bildabruf."},
        {"update_msg_is_html", "false"},
        {"opcode", "true"},
        {"man_next_wbcm", "true"},
        {"update_file", ""},
        {"auth_user", "w2b"},
        {"auth_password", "geheim"}}

    Private BaseUrl As String
    Private DataDir As String
    Private ReadOnly Cams As New List(Of Webcam)
    Private ReadOnly FileLock As New Object

    Sub Main(args As String())
        If args.Length < 1 Then
            Console.WriteLine("Aufruf: mono W2BServer.exe PORT [DATADIR]")
            Environment.Exit(1)
        End If
        BaseUrl = "http://127.0.0.1:" & CInt(args(0)) & "/"
        DataDir = If(args.Length > 1, args(1), Directory.GetCurrentDirectory())
        Directory.CreateDirectory(DataDir)
        LoadWebcams()

        Dim Listener As New HttpListener
        Listener.Prefixes.Add(BaseUrl)
        Listener.Start()
        Console.WriteLine("W2BServer läuft auf " & BaseUrl & " mit " & Cams.Count & " Webcams, Daten in " & DataDir)
        Do
            ThreadPool.QueueUserWorkItem(AddressOf HandleRequest, Listener.GetContext())
        Loop
    End Sub

    ' One webcam a line, fields separated by "|"; "{base}" becomes this server's address.
    Private Sub LoadWebcams()
        For Each Line In File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "webcams.txt"), Encoding.UTF8)
            If Line.Trim = "" OrElse Line.StartsWith("#") Then Continue For
            Dim F() As String = Line.Replace("{base}", BaseUrl).Split("|"c)
            Cams.Add(New Webcam With {.Id = F(0).Trim, .Title = F(1).Trim, .Info = F(2).Trim, .ImageUrl = F(3).Trim,
                     .Homepage = F(4).Trim, .Logo = F(5).Trim, .OpSite = F(6).Trim, .Interval = F(7).Trim,
                     .Thumb = F(8).Trim, .OpCode = F(9).Trim})
        Next
    End Sub

    ' server.ini holds key=value lines; missing file or keys fall back to the defaults.
    Private Function LoadSettings() As Dictionary(Of String, String)
        Dim S As New Dictionary(Of String, String)(Defaults)
        Dim IniFile As String = Path.Combine(DataDir, "server.ini")
        If File.Exists(IniFile) Then
            For Each Line In File.ReadAllLines(IniFile, Encoding.UTF8)
                Dim P As Integer = Line.IndexOf("="c)
                If P > 0 AndAlso Not Line.StartsWith("#") Then S(Line.Substring(0, P).Trim.ToLower) = Line.Substring(P + 1).Trim
            Next
        End If
        Return S
    End Function

    Private Function Flag(S As Dictionary(Of String, String), Key As String) As Boolean
        Dim B As Boolean
        If Not Boolean.TryParse(S(Key), B) Then B = Boolean.Parse(Defaults(Key))
        Return B
    End Function

    ' Splits on "&", then on the first "=". Values stay as the client sent them; the first
    ' occurrence of a key wins.
    Private Function ParseFields(Text As String) As Dictionary(Of String, String)
        Dim D As New Dictionary(Of String, String)
        For Each Part In Text.Split("&"c)
            Dim P As Integer = Part.IndexOf("="c)
            Dim Key As String = If(P < 0, Part, Part.Substring(0, P))
            If Key <> "" AndAlso Not D.ContainsKey(Key) Then D(Key) = If(P < 0, "", Part.Substring(P + 1))
        Next
        Return D
    End Function

    Private Function Field(F As Dictionary(Of String, String), Key As String) As String
        Dim V As String = Nothing
        F.TryGetValue(Key, V)
        Return V
    End Function

    ' Undoes NetWeb.URLEncode. In a query string System.Uri may have %-escaped the markers' "<" and ">".
    Private Function UrlDecode(Enc As String, FromQuery As Boolean) As String
        If Enc Is Nothing Then Return ""
        If FromQuery AndAlso Enc.Contains("%") Then Enc = Uri.UnescapeDataString(Enc)
        Return Enc.Replace("!!<q>!!", "?").Replace("!!<>!!", "=").Replace("!!<a>!!", "&")
    End Function

    Private Function FindByUrl(Url As String) As Webcam
        Return Cams.Find(Function(C) C.ImageUrl = Url)
    End Function

    ' The local path of one of our own addresses, e.g. "/cams/alex.jpg"; "" for anything else.
    Private Function LocalPath(Url As String) As String
        If Not Url.StartsWith(BaseUrl) Then Return ""
        Return "/" & Url.Substring(BaseUrl.Length).Split("?"c)(0)
    End Function

    ' A hash equal to the webcam's operator code lifts the minimum interval.
    Private Function IntervalFor(Cam As Webcam, F As Dictionary(Of String, String)) As String
        If Cam.OpCode <> "" AndAlso Field(F, "hash") = Cam.OpCode Then Return "0"
        Return Cam.Interval
    End Function

    Private Function OneLine(Text As String) As String
        Return Text.Replace(vbCr, "\r").Replace(vbLf, "\n")
    End Function

    Private Sub AppendLine(FileName As String, Line As String)
        SyncLock FileLock
            File.AppendAllText(Path.Combine(DataDir, FileName), Line & vbLf, New UTF8Encoding(False))
        End SyncLock
    End Sub

    Private Sub HandleRequest(State As Object)
        Dim Ctx As HttpListenerContext = State
        Try
            Dim Req As HttpListenerRequest = Ctx.Request
            Dim Body As String = ""
            If Req.HasEntityBody Then
                Using R As New StreamReader(Req.InputStream, Req.ContentEncoding)
                    Body = R.ReadToEnd()
                End Using
            End If
            Console.WriteLine(Now.ToString("HH:mm:ss") & " " & Req.HttpMethod & " " & Req.RawUrl & If(Body = "", "", " [" & OneLine(Body) & "]"))
            Dim RawPath As String = Req.RawUrl
            Dim RawQuery As String = ""
            Dim Q As Integer = RawPath.IndexOf("?"c)
            If Q >= 0 Then
                RawQuery = RawPath.Substring(Q + 1)
                RawPath = RawPath.Substring(0, Q)
            End If
            Dim IsPost As Boolean = Req.HttpMethod = "POST"
            Route(Ctx, RawPath, ParseFields(If(IsPost, Body, RawQuery)), Body, IsPost, LoadSettings())
        Catch ex As Exception
            Console.WriteLine("Fehler: " & ex.ToString)
            Try
                SendText(Ctx.Response, "ERR/" & ex.Message, 500)
            Catch
            End Try
        End Try
    End Sub

    Private Sub Route(Ctx As HttpListenerContext, P As String, F As Dictionary(Of String, String), Body As String, IsPost As Boolean, S As Dictionary(Of String, String))
        Dim Res As HttpListenerResponse = Ctx.Response
        Select Case P
            Case "/"
                Dim List As New StringBuilder("<ul>")
                For Each Cam In Cams
                    List.Append("<li><a href=""" & Cam.Homepage & """>" & WebUtility.HtmlEncode(Cam.Title) & "</a></li>")
                Next
                SendHtml(Res, "W2B - Webcam to Background", "<p>Webcambilder als Desktophintergrund. Aktuelle Version: " & S("version") & "</p>" & List.ToString & "</ul>")
            Case "/download.html"
                SendHtml(Res, "W2B - Download", "<p>Version " & S("version") & ": <a href=""" & BaseUrl & UpdatePath & """>herunterladen</a></p>")
            Case "/feedback.html"
                SendHtml(Res, "W2B - Feedback", "<p>Lob, Kritik und Fehlermeldungen bitte an den Entwickler.</p>")
            Case "/spenden.html"
                SendHtml(Res, "W2B - Spenden", "<p>W2B ist kostenlos. Über eine Spende freuen wir uns trotzdem.</p>")
            Case "/gson/webcams"
                SendText(Res, Collection(F, IsPost))
            Case "/gson/app"
                Select Case Field(F, "v")
                    Case "msg"
                        Dim Msg As String = S("msg").Replace("\n", vbNewLine)
                        If Flag(S, "update_msg_is_html") Then Msg = "<html><head><meta charset=""utf-8""><title>W2B Update</title></head><body>" & Msg & "</body></html>"
                        SendText(Res, Msg)
                    Case "fts"
                        SendText(Res, "opcode=" & Flag(S, "opcode").ToString.ToLower & ";man_next_wbcm=" & Flag(S, "man_next_wbcm").ToString.ToLower &
                                 ";update_msg_is_html=" & Flag(S, "update_msg_is_html").ToString.ToLower & ";")
                    Case Else
                        ' "true" only when the server's version is newer than the client's.
                        Dim Client As Version = Nothing, Server As Version = Nothing
                        SendText(Res, (Version.TryParse(If(Field(F, "v"), ""), Client) AndAlso Version.TryParse(S("version"), Server) AndAlso Server > Client).ToString.ToLower)
                End Select
            Case "/gson/update"
                Dim UpdateFile As String = S("update_file")
                Select Case Field(F, "v")
                    Case "dwl"
                        SendText(Res, If(UpdateFile = "", "", BaseUrl & UpdatePath))
                    Case "id"
                        SendText(Res, If(File.Exists(UpdateFile), UpdateChecksum(UpdateFile), ""))
                    Case Else
                        SendText(Res, "ERR", 400)
                End Select
            Case "/gson/ping"
                SendText(Res, If(Field(F, "p") = "w2b", "OK " & S("version"), "ERR"))
            Case "/gson/newcam"
                Dim Keys() As String = {"uname", "uemail", "wbcmname", "wbcmaddr", "wbcmhp", "wbcminfo"}
                If Array.Exists(Keys, Function(K) String.IsNullOrEmpty(Field(F, K))) Then
                    SendText(Res, "ERR")
                Else
                    AppendLine("newcams.txt", String.Join("|", Array.ConvertAll(Keys, Function(K) OneLine(WebUtility.UrlDecode(F(K))))))
                    SendText(Res, "OK")
                End If
            Case "/gson/report"
                If Field(F, "n") Is Nothing OrElse Field(F, "e") Is Nothing Then
                    SendText(Res, "ERR")
                Else
                    AppendLine("reports.txt", OneLine(WebUtility.UrlDecode(F("n"))) & "|" & OneLine(WebUtility.UrlDecode(F("e"))))
                    SendText(Res, "OK")
                End If
            Case "/" & UpdatePath
                If File.Exists(S("update_file")) Then
                    Send(Res, 200, "application/octet-stream", File.ReadAllBytes(S("update_file")))
                Else
                    SendText(Res, "Kein Update vorhanden", 404)
                End If
            Case ExtraImage
                Send(Res, 200, "image/jpeg", Bilder.CamImage("extra", 640, 480))
            Case Else
                ServeFromCollection(Ctx, P, S)
        End Select
    End Sub

    ' GET: list, one record by id or by image URL. POST (CheckURLInDB): the URL's minimum interval,
    ' "1" when it is in no entry.
    Private Function Collection(F As Dictionary(Of String, String), IsPost As Boolean) As String
        If IsPost Then
            Dim Hit As Webcam = FindByUrl(UrlDecode(Field(F, "url"), False))
            Return If(Hit Is Nothing, "1", IntervalFor(Hit, F))
        End If
        Dim Id As String = Field(F, "id")
        If Id Is Nothing Then
            Dim List As New StringBuilder
            For Each Cam In Cams
                List.Append(Cam.Title & "#" & Cam.Id & ";")
            Next
            Return List.ToString
        End If
        Dim Found As Webcam = If(Id = "url", FindByUrl(UrlDecode(Field(F, "url"), True)), Cams.Find(Function(C) C.Id = Id))
        If Found Is Nothing Then Return ""
        Return String.Join(";", Found.Title, Found.Info, Found.ImageUrl, Found.Homepage, Found.Logo, Found.OpSite, IntervalFor(Found, F), Found.Thumb)
    End Function

    ' Exactly the checks Main.DoUpdate makes on the downloaded file.
    Private Function UpdateChecksum(FilePath As String) As String
        Dim H As String = W2BRecoded.AddIn.ComputeHashofFile(FilePath, 3)
        H = W2BRecoded.AddIn.ComputeHashofText(H & ")U0f9§jFDJÖl2", 2)
        H = W2BRecoded.AddIn.ComputeHashofText(H & "(DFoklöD98/78JL§!!°kl", 0)
        H = W2BRecoded.AddIn.ComputeHashofText(H & "lkajsedf98/)=(/Z )uih3lkklksd", 4)
        Return H
    End Function

    ' Images, thumbnails, logos and pages named in webcams.txt.
    Private Sub ServeFromCollection(Ctx As HttpListenerContext, P As String, S As Dictionary(Of String, String))
        Dim Res As HttpListenerResponse = Ctx.Response
        For Each Cam In Cams
            If P = LocalPath(Cam.ImageUrl) Then
                If P = ProtectedImage Then
                    Dim Wanted As String = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(S("auth_user") & ":" & S("auth_password")))
                    If Ctx.Request.Headers("Authorization") <> Wanted Then
                        Res.AddHeader("WWW-Authenticate", "Basic realm=""W2B""")
                        SendText(Res, "Anmeldung erforderlich", 401)
                        Return
                    End If
                End If
                Send(Res, 200, "image/jpeg", Bilder.CamImage(Cam.Title, 640, 480))
                Return
            ElseIf Cam.Thumb = "1" AndAlso P.StartsWith("/thumbs/") AndAlso P.Substring(8).Split("."c)(0) = W2BRecoded.AddIn.ComputeHashofText(Cam.ImageUrl, 0) Then
                Send(Res, 200, "image/jpeg", Bilder.CamImage(Cam.Title, 160, 120))
                Return
            ElseIf P = LocalPath(Cam.Logo) Then
                Send(Res, 200, "image/png", Bilder.Logo(Path.GetFileNameWithoutExtension(P)))
                Return
            ElseIf P = LocalPath(Cam.Homepage) Then
                SendHtml(Res, Cam.Title, "<p>" & WebUtility.HtmlEncode(Cam.Info) & "</p><p><img src=""" & Cam.ImageUrl & """ alt=""Webcam""></p>")
                Return
            ElseIf P = LocalPath(Cam.OpSite) Then
                SendHtml(Res, "Betreiber " & Path.GetFileNameWithoutExtension(P), "<p>Betreiber der Webcam " & WebUtility.HtmlEncode(Cam.Title) & ".</p>")
                Return
            End If
        Next
        SendText(Res, "Nicht gefunden", 404)
    End Sub

    Private Sub SendHtml(Res As HttpListenerResponse, Title As String, Content As String)
        SendText(Res, "<!DOCTYPE html><html><head><meta charset=""utf-8""><title>" & WebUtility.HtmlEncode(Title) & "</title></head><body><h1>" &
                 WebUtility.HtmlEncode(Title) & "</h1>" & Content & "</body></html>", 200, "text/html")
    End Sub

    Private Sub SendText(Res As HttpListenerResponse, Text As String, Optional Status As Integer = 200, Optional Type As String = "text/plain")
        Send(Res, Status, Type & "; charset=utf-8", Encoding.UTF8.GetBytes(Text))
    End Sub

    Private Sub Send(Res As HttpListenerResponse, Status As Integer, ContentType As String, Data As Byte())
        Res.StatusCode = Status
        Res.ContentType = ContentType
        Res.ContentLength64 = Data.Length
        Res.OutputStream.Write(Data, 0, Data.Length)
        Res.Close()
    End Sub

End Module
