' A stand-in for the provider's web API: answers the client's login.php, myip.php, srvs.php,
' lstports.php, gip.php and the BriteVan.exe update download on http://127.0.0.1:<port>/ from
' data.json (or the file named by the second argument). Test-only request: /test/paid?username=X
' marks that account paid in this process's memory; every other account answers unpaid.
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Module ApiServer
    Class Account
        Public Username, Password, ValidityDate As String
        Public Restricted, PortsAllowed As Boolean
        Public Ports As New List(Of Integer)
    End Class

    Class Server
        Public Id, NBUsers As Integer
        Public ShortName, LongName, Country_ISO, Country_LongName, Address As String
        Public Function ShouldSerializeAddress() As Boolean
            Return False
        End Function
    End Class

    Class Data
        Public LastVersion As String
        Public Accounts As List(Of Account)
        Public Servers As List(Of Server)
    End Class

    Dim D As Data
    Dim Paid As New HashSet(Of String)
    Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory

    Sub Main(args As String())
        D = JsonConvert.DeserializeObject(Of Data)(IO.File.ReadAllText(If(args.Length > 1, args(1), IO.Path.Combine(Dir, "data.json"))))
        Dim l As New HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        l.Start()
        Console.WriteLine("API stand-in listening on http://127.0.0.1:" & args(0) & "/")
        Do
            Dim c = l.GetContext()
            Dim body As Byte() = Nothing
            Try
                body = Answer(c.Request)
                c.Response.StatusCode = If(body Is Nothing, 404, 200)
            Catch ex As Exception
                c.Response.StatusCode = 500
                Console.WriteLine(ex.Message)
            End Try
            Console.WriteLine(c.Response.StatusCode & " " & c.Request.RawUrl)
            If body IsNot Nothing Then c.Response.OutputStream.Write(body, 0, body.Length)
            c.Response.Close()
        Loop
    End Sub

    Function Find(name As String, md5pass As String) As Account
        Return D.Accounts.Find(Function(a) a.Username = name AndAlso MD5(a.Password) = md5pass)
    End Function

    Function Answer(r As HttpListenerRequest) As Byte()
        Dim q = r.QueryString
        Dim t As String = Nothing
        Select Case r.Url.AbsolutePath
            Case "/login.php"
                Dim a = Find(q("username"), q("password"))
                Dim ok = a IsNot Nothing AndAlso Not a.Restricted
                t = JsonConvert.SerializeObject(New With {.result = If(ok, "ok", "error"), .Username = q("username"),
                    .ValidityDate = If(ok, a.ValidityDate, ""), .VPN_State = ok AndAlso Paid.Contains(a.Username),
                    .Error_V = If(a IsNot Nothing AndAlso a.Restricted, 1, 0),
                    .MustUpdated = Val(D.LastVersion) > Val(q("ver")), .LastVersion = D.LastVersion})
            Case "/myip.php"
                Dim caller = r.RemoteEndPoint.Address.ToString()
                If q("originalip") Is Nothing Then
                    t = JsonConvert.SerializeObject(New With {.OriginalIP = caller})
                Else
                    t = JsonConvert.SerializeObject(New With {.OriginalIP = q("originalip"), .NewIP = caller})
                End If
            Case "/srvs.php"
                t = JsonConvert.SerializeObject(New With {.Serveurs = D.Servers}) & vbCrLf &
                    JsonConvert.SerializeObject(New With {.Country = D.Servers.GroupBy(Function(s) s.Country_ISO).Select(
                        Function(g) New With {.LongName = g.First().Country_LongName, .ShortName = g.Key})})
            Case "/lstports.php"
                Dim a = Find(q("login"), q("pass"))
                If a Is Nothing OrElse Not a.PortsAllowed Then
                    t = "NAK"
                ElseIf a.Ports.Count = 0 Then
                    t = "noports"
                Else
                    t = "<PORTS>" & String.Concat(a.Ports.Select(Function(p) "<PORT><PORTNUMBER>" & p & "</PORTNUMBER></PORT>")) & "</PORTS>"
                End If
            Case "/gip.php"
                ' A "+" of the unescaped base64 arrives as a space.
                Dim sel = JObject.Parse(Text.Encoding.UTF8.GetString(Convert.FromBase64String(q("infos").Replace(" ", "+"))))
                Dim choice = CStr(sel("TypeChoice")), name = CStr(sel("LongName"))
                Dim srv = D.Servers.Where(Function(s) If(choice = "Country", s.Country_ISO = CStr(sel("Country_ISO")),
                    s.LongName = name OrElse (choice = "Favoris" AndAlso s.Country_LongName = name))).OrderBy(Function(s) s.NBUsers).FirstOrDefault()
                If srv IsNot Nothing Then
                    srv.NBUsers += 1
                    t = srv.LongName & vbCrLf & srv.Address & vbCrLf & q("p").ToLower()
                End If
            Case "/BriteVan.exe"
                Return IO.File.ReadAllBytes(IO.Path.Combine(Dir, "Installer.exe"))
            Case "/test/paid"
                Paid.Add(q("username"))
                t = "ok"
        End Select
        Return If(t Is Nothing, Nothing, Text.Encoding.UTF8.GetBytes(t))
    End Function

    Function MD5(s As String) As String
        Return String.Concat(Global.System.Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.UTF8.GetBytes(s)).Select(Function(b) b.ToString("x2")))
    End Function
End Module
