' Stand-in for the operator's self-service site and for the program's update site: there is no network here.
' Usage: Site.exe port [accounts file] [version file] [--stall]   (defaults: stubs/accounts.txt, stubs/version.txt)
' On 127.0.0.1:port it serves
'   /                         the login page (also what GetInetStat asks for)
'   /tbmb/login/perform.do    the login form's POST: checked against the accounts file, which is read on each
'                             request; a session cookie is set and the browser is sent on to the cabinet
'   /tbmb/view/display.do     the cabinet page of the session's account, laid out as frmMain reads it
'   /tbmb/logout/perform.do   ends the session
'   /tariff                   the page that the tariff link opens
'   /update/version.txt       the version file, read on each request (404 where there is none)
'   /update/...               any other path there: the download
' With --stall it takes the requests of a browser (those with a User-Agent) and never answers them.
' Each request is logged on standard output.
Imports System.Net

Module Site
    Private ReadOnly sessions As New Concurrent.ConcurrentDictionary(Of String, String)
    Private accountsFile As String = "stubs/accounts.txt"
    Private versionFile As String = "stubs/version.txt"
    Private stall As Boolean

    Sub Main(ByVal args() As String)
        Dim files = args.Where(Function(a) Not a.StartsWith("--")).ToArray
        If files.Length > 1 Then accountsFile = files(1)
        If files.Length > 2 Then versionFile = files(2)
        stall = args.Contains("--stall")
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & files(0) & "/")
        listener.Start()
        Console.WriteLine("listening on http://127.0.0.1:" & files(0))
        Do
            Dim context = listener.GetContext
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(context))
        Loop
    End Sub

    ''' <summary>login;password;name;contract number;tariff;balance;threshold, a line an account; # starts a comment.</summary>
    Private Function FindAccount(ByVal login As String, Optional ByVal password As String = Nothing) As String()
        Return IO.File.ReadAllLines(accountsFile).Where(Function(l) Not l.StartsWith("#")).Select(Function(l) l.Split(";"c)).
            FirstOrDefault(Function(a) a.Length = 7 AndAlso a(0) = login AndAlso (password Is Nothing OrElse a(1) = password))
    End Function

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim req = context.Request, resp = context.Response
        Dim session = req.Cookies("session"), login As String = Nothing
        If session IsNot Nothing Then sessions.TryGetValue(session.Value, login)
        Console.WriteLine(req.HttpMethod & " " & req.Url.PathAndQuery & If(login Is Nothing, "", " (" & login & ")"))
        If stall AndAlso req.UserAgent IsNot Nothing Then Exit Sub

        Dim page = "", type = "text/html; charset=utf-8", path = req.Url.AbsolutePath
        Select Case path
            Case "/"
                page = LoginPage("")
            Case "/tbmb/login/perform.do"
                Dim fields = New IO.StreamReader(req.InputStream).ReadToEnd.Split("&"c).Select(Function(f) f.Split("="c)).
                    ToDictionary(Function(f) f(0), Function(f) Uri.UnescapeDataString(f(1).Replace("+", " ")))
                Dim account = FindAccount(fields("userName"), fields("password"))
                If account Is Nothing Then
                    page = LoginPage("Неверный логин или пароль.")
                Else
                    Dim id = Guid.NewGuid.ToString("N")
                    sessions(id) = account(0)
                    resp.AppendHeader("Set-Cookie", "session=" & id & "; Path=/")
                    resp.Redirect("/tbmb/view/display.do")
                End If
            Case "/tbmb/view/display.do"
                Dim account = If(login Is Nothing, Nothing, FindAccount(login))
                If account Is Nothing Then resp.Redirect("/") Else page = Cabinet(account, req.Url.Authority)
            Case "/tbmb/logout/perform.do"
                If session IsNot Nothing Then sessions.TryRemove(session.Value, login)
                Console.WriteLine("logout " & login)
                page = "<html><body>Вы вышли из кабинета.</body></html>"
            Case "/tariff"
                page = "<html><body><h1>" & WebUtility.HtmlEncode(req.QueryString("name")) & "</h1></body></html>"
            Case "/update/version.txt"
                type = "text/plain"
                If IO.File.Exists(versionFile) Then page = IO.File.ReadAllText(versionFile) Else resp.StatusCode = 404
            Case Else
                If path.StartsWith("/update/") Then type = "application/octet-stream" : page = "download stand-in" Else resp.StatusCode = 404
        End Select
        Dim bytes = Text.Encoding.UTF8.GetBytes(page)
        resp.ContentType = type
        resp.ContentLength64 = bytes.Length
        resp.OutputStream.Write(bytes, 0, bytes.Length)
        resp.Close()
    End Sub

    Private Function LoginPage(ByVal message As String) As String
        Return "<html><head><title>Вход</title></head><body><form method=""post"" action=""/tbmb/login/perform.do"">" &
            "<p>" & message & "</p>" &
            "Логин: <input type=""text"" id=""userNameId"" name=""userName"" value="""">" &
            "Пароль: <input type=""password"" id=""password"" name=""password"" value="""">" &
            "<input type=""submit"" id=""Submit"" name=""submit"" value=""Войти""></form></body></html>"
    End Function

    ''' <summary>The cells that frmMain walks: name second, then the contract number, six more, the balance and the threshold in «грн.»; the second link is the tariff.</summary>
    Private Function Cabinet(ByVal account() As String, ByVal authority As String) As String
        Dim tariff = "<a href=""http://" & authority & "/tariff?name=" & Uri.EscapeDataString(account(4)) & """>" & WebUtility.HtmlEncode(account(4)) & "</a>"
        Dim cells = {"Абонент:", WebUtility.HtmlEncode(account(2)), "Номер договора:", account(3), "Тарифный план:", tariff,
                     "Статус:", "Активен", "Услуга:", "Домашний Интернет", "Баланс:", account(5) & " грн.", "Порог отключения:", account(6) & " грн."}
        Dim rows As New Text.StringBuilder
        For i = 0 To cells.Length - 1 Step 2
            rows.Append("<tr><td>" & cells(i) & "</td><td>" & cells(i + 1) & "</td></tr>")
        Next
        Return "<html><head><title>Кабинет</title></head><body><div id=""mainContentBlock"">" &
            "<a href=""/tbmb/logout/perform.do"">Выход</a><table>" & rows.ToString & "</table></div></body></html>"
    End Function
End Module
