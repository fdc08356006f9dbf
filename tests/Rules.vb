Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports Microsoft.Win32

''' <summary>The rules and error paths the jobs rest on.</summary>
Public Class Rules

    <Fact>
    Public Sub Regedit_DefaultsKeepLogin_PositionsAndLangFallback()
        UI(Sub()
               Registry.SetValue(Cfg, "login", "kept")
               ' A saved login must survive SetNewRegedit, while the password is reset to empty.
               Regedit.SetNewRegedit()
               Assert.Equal("kept", Reg("login"))
               Assert.Equal("", Reg("password"))
               ' These are the names in the order GetStartOptions returns them from index 1 on.
               ' Writing v1 to v14 makes any misplaced index show up as a wrong number. Index 0 is
               ' not checked.
               Dim names = {"autologin", "autoconnect", "login", "password", "checkip", "SvrID", "winstart", "discret", "exceptions", "sectowait", "askclose", "securchoice", "dnsleak", "protocol"}
               For i = 0 To 13
                   Registry.SetValue(Cfg, names(i), "v" & (i + 1))
               Next
               Dim o As String() = Regedit.GetStartOptions()
               Assert.Equal(Enumerable.Range(1, 14).Select(Function(i) "v" & i), o.Skip(1))
               ' getLang gives fr when nothing is stored. An unsupported value such as de is read
               ' as fr and also rewritten as fr in the registry, while en is kept.
               Assert.Equal("fr", Regedit.getLang())
               Registry.SetValue(Cfg, "lang", "de")
               Assert.Equal("fr", Regedit.getLang())
               Assert.Equal("fr", Reg("lang"))
               Registry.SetValue(Cfg, "lang", "en")
               Assert.Equal("en", Regedit.getLang())
           End Sub)
    End Sub

    <Fact>
    Public Sub Lang_EveryTextInBothLanguages_UnknownIsEnglish()
        ' Every property of Texts must be non-empty in both languages. More than 90% must differ
        ' between them, so with 100 properties at least 91 must differ, leaving room for a few
        ' shared words.
        Dim props = GetType(Lang.Texts).GetProperties()
        Dim fr = New Lang.Texts, en = New Lang.Texts
        fr.setFrench()
        en.setEnglish()
        For Each p In props
            Assert.False(String.IsNullOrEmpty(p.GetValue(fr)), "fr " & p.Name)
            Assert.False(String.IsNullOrEmpty(p.GetValue(en)), "en " & p.Name)
        Next
        Assert.True(props.Count(Function(p) p.GetValue(fr) <> p.GetValue(en)) > props.Length * 0.9)
        ' An unknown language code must fall back to English.
        Lang.setLang("xx")
        Assert.Equal("Subscription expired", Lang.LangStrings.Error_title_4)
        Lang.setLang("fr")
        Assert.Equal("Abonnement expiré", Lang.LangStrings.Error_title_4)
    End Sub

    <Fact>
    Public Sub IsIpValid_FourNumbersUpTo255()
        ' Valid means exactly four dot-separated decimal numbers, each 0 to 255. A trailing space,
        ' a minus sign, a fifth part, letters, an empty string and Nothing are all refused.
        For Each ok In {"0.0.0.0", "10.1.2.3", "255.255.255.255", "192.168.100.9"}
            Assert.True(Func.IsIpValid(ok), ok)
        Next
        For Each bad In {"256.1.1.1", "1.2.3", "1.2.3.4.5", "a.b.c.d", "1.2.3.4 ", "1.2.3.-4", "", Nothing}
            Assert.False(Func.IsIpValid(bad), bad)
        Next
    End Sub

    <Fact>
    Public Sub LogIn_ErrorsEachShowTheirWindow_TooShortSendsNothing()
        UI(Sub()
               Dim l = ShowLogin()
               ' Each case holds a login, a password and the expected error title: a wrong
               ' password gives title 2 and the restricted account gives title 3.
               For Each c In {({"demo", "wrong", Lang.LangStrings.Error_title_2}), ({"restricted", "restricted1", Lang.LangStrings.Error_title_3})}
                   l.txtlogin.Text = c(0)
                   l.txtpass.Text = c(1)
                   l.btnconnect.PerformClick()
                   Assert.Equal(c(2), ErrorShown())
                   Assert.True(l.btnconnect.Visible)
                   ' Hiding the window and emptying its title makes the next ErrorShown wait for a
                   ' new error rather than match the old one.
                   F.Form_Error.Hide()
                   F.Form_Error.lbl_title.Text = ""
               Next
               ' Failed logins must save neither login nor password.
               Assert.Equal("", Reg("login"))
               Assert.Equal("", Reg("password"))
               ' Three-character credentials are expected to be refused before any request: for 3
               ' seconds neither an error nor the main window appears.
               l.txtlogin.Text = "abc"
               l.txtpass.Text = "abc"
               l.btnconnect.PerformClick()
               Idle(3000)
               Assert.False(F.Form_Error.Visible)
               Assert.False(F.Form_Main.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub LogIn_UnpaidStopsAtSubscriptionError()
        UI(Sub()
               Dim l = ShowLogin()
               l.txtlogin.Text = "noforward"
               l.txtpass.Text = "noforward1"
               l.btnconnect.PerformClick()
               ' The unpaid account must stop at error title 4. Idle then checks that the login
               ' window stays up and no account name is set.
               Assert.Equal(Lang.LangStrings.Error_title_4, ErrorShown())
               Idle(1000)
               Assert.True(l.Visible)
               Assert.False(F.Form_Main.Visible)
               Assert.Null(Accountvar.Account.Username)
           End Sub)
    End Sub

    <Fact>
    Public Sub LogIn_NoServerOrMalformedReply_ShowsDataError()
        ' Binding port 0 gets a free port from the system. Stopping the listener frees that port
        ' for the HttpListener prefix built from it.
        Dim free As New TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim badUrl = "http://127.0.0.1:" & CType(free.LocalEndpoint, IPEndPoint).Port & "/"
        free.Stop()
        ' A server that answers every request with a page instead of the login reply.
        Dim bad As New HttpListener
        bad.Prefixes.Add(badUrl)
        bad.Start()
        ' BeginGetContext is armed once, so this server answers a single request, with "<html>"
        ' instead of a login reply. Any later request gets no answer.
        bad.BeginGetContext(Sub(ar)
                                Dim r = bad.EndGetContext(ar).Response
                                r.OutputStream.Write(Text.Encoding.ASCII.GetBytes("<html>"), 0, 6)
                                r.Close()
                            End Sub, Nothing)
        UI(Sub()
               Dim l = ShowLogin()
               Try
                   ' Nothing listens on port 1 of loopback, so the first URL fails to connect and
                   ' the second returns a malformed reply. Both must give error title 10. The
                   ' backup URL is set too, so both settings point at the same server.
                   For Each url In {"http://127.0.0.1:1/", badUrl}
                       BriteVan.My.Settings("ApiUrl") = url
                       BriteVan.My.Settings("ApiUrlBackup") = url
                       l.txtlogin.Text = "demo"
                       l.txtpass.Text = "demo1234"
                       l.btnconnect.PerformClick()
                       Assert.Equal(Lang.LangStrings.Error_title_10, ErrorShown())
                       Assert.True(l.btnconnect.Visible)
                       F.Form_Error.Hide()
                       F.Form_Error.lbl_title.Text = ""
                   Next
               Finally
                   ' Both API settings are restored and the listener is closed even if an assert
                   ' failed, so later tests reach the test API again.
                   BriteVan.My.Settings("ApiUrl") = Api
                   BriteVan.My.Settings("ApiUrlBackup") = Api
                   bad.Close()
               End Try
           End Sub)
    End Sub

    ''' <summary>
    ''' This function of the Mono runtime itself (__Internal) replaces the arguments that
    ''' Environment.GetCommandLineArgs returns, so the program can be made to see /boot.
    ''' </summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, argv As String()) As Integer
    End Function

    <Fact>
    Public Sub HiddenStarts_BootArgument_DiscreetMode()
        UI(Sub()
               Dim args = Environment.GetCommandLineArgs()
               ' With /boot appended, a login window that is shown must stay hidden. The finally
               ' restores the original arguments so later tests start normally.
               mono_runtime_set_main_args(args.Length + 1, args.Concat({"/boot"}).ToArray())
               Try
                   Dim l = ShowLogin()
                   Idle(500)
                   Assert.False(l.Visible)
               Finally
                   mono_runtime_set_main_args(args.Length, args)
               End Try
               F.Form_Login = Nothing
               ' Discreet mode plus saved credentials and autologin: the lists must fill (5 rows,
               ' panel enabled) while both windows stay hidden.
               For Each v In {"discret=1", "autologin=1", "login=demo", "password=demo1234"}
                   Registry.SetValue(Cfg, v.Split("="c)(0), v.Split("="c)(1))
               Next
               Http("test/paid?username=demo")
               Dim l2 = ShowLogin()
               Pump(Function() F.Form_Main.pnldetails.Controls.Count = 5 AndAlso F.Form_Main.pnldetails.Enabled, 30, "lists")
               Assert.False(F.Form_Main.Visible)
               Assert.False(l2.Visible)
               Assert.True(F.Form_Main.cbdiscret.Checked)
           End Sub)
    End Sub

    <Fact>
    Public Sub AutoConnect_ForcesAutoLogin_ConnectsAtStart()
        UI(Sub()
               ShowLogin()
               ' Autoconnect is turned on while autologin is still 0 from the first-run defaults.
               ' Logging in must turn autologin on and start a connection, which ends on error
               ' title 7.
               Registry.SetValue(Cfg, "autoconnect", "1")
               F.Form_Login = Nothing
               Dim m = LogIn()
               Assert.True(m.cbautoconnect.Checked)
               Assert.True(m.cbautologin.Checked)
               Assert.Equal("1", Reg("autologin"))
               Assert.Equal(Lang.LangStrings.Error_title_7, ErrorShown())
           End Sub)
    End Sub

    <Fact>
    Public Sub Settings_DnsLeakRefusedWhileConnected_OthersSaved()
        UI(Sub()
               Dim m = LogIn()
               ' With VPNState at 1 the DNS leak box must refuse the change with a message, stay
               ' checked and keep dnsleak at 1. At 0 the same click goes through.
               m.VPNState = 1
               Dim said = Modal(Sub() Click(m.cbdnsleak))
               Assert.Equal({"Veuillez svp déconnecter le VPN avant d'effectuer un changement."}, said)
               Assert.True(m.cbdnsleak.Checked)
               Assert.Equal("1", Reg("dnsleak"))
               m.VPNState = 0
               Click(m.cbdnsleak)
               Assert.Equal("0", Reg("dnsleak"))
               Assert.False(m.DNSLeak)
               ' Starting from the defaults, checkip goes from 1 to 0 and discret from 0 to 1.
               ' Autoconnect clicked twice returns to 0, while autologin stays at the 1 the first
               ' click set.
               Click(m.cbverifip)
               Click(m.cbdiscret)
               Click(m.cbautoconnect)
               Click(m.cbautoconnect)
               Assert.Equal({"0", "1", "0", "1"}, {Reg("checkip"), Reg("discret"), Reg("autoconnect"), Reg("autologin")})
               ' Clicking UDP twice leaves it checked, so only clicking TCP switches the protocol
               ' back.
               Click(m.cb_udp)
               Click(m.cb_udp)
               Assert.True(m.cb_udp.Checked)
               Click(m.cb_tcp)
               Assert.Equal("TCP", Reg("protocol"))
               Assert.False(m.cb_udp.Checked)
           End Sub)
    End Sub

    <Fact>
    Public Sub Favourites_RenumberedAfterRemoval_SavedAndRestored()
        UI(Sub()
               Dim m = LogIn()
               ' The stars on detail rows 0, 2 and 4 add Amsterdam 1, Luxembourg 1 and Francfort
               ' 1. France's star is clicked twice, yet France ends up listed only once.
               For Each i In {0, 2, 4}
                   Click(m.pnldetails.Controls(i).Controls(2))
               Next
               Click(m.pnlcountry.Controls(2).Controls(2))
               Click(m.pnlcountry.Controls(2).Controls(2))
               ' The first click selects Francfort 1, favourite 2, by its name label. The second
               ' removes Luxembourg 1, favourite 1, with its star.
               Click(m.pnlfavoris.Controls(2).Controls(0))
               Click(m.pnlfavoris.Controls(1).Controls(2))
               Dim rows = m.pnlfavoris.Controls.Cast(Of Control).ToList()
               Assert.Equal({"Amsterdam 1", "Francfort 1", "France"}, rows.Select(Function(r) r.Controls(0).Text))
               ' After the removal the Tags are renumbered 0, 1, 2 and the rows move up in
               ' 50-pixel steps. The selected favourite's OriginID follows Francfort 1 from 2 to
               ' 1.
               Assert.Equal({0, 1, 2}, rows.Select(Function(r) CInt(r.Tag)))
               Assert.Equal({0, 50, 100}, rows.Select(Function(r) r.Top))
               Assert.Equal(1, AllList.Selectedsvr.OriginID)
               Assert.Equal("Francfort 1", AllList.Favoris(1).LongName)
               Assert.Equal("[{""LongName"":""Amsterdam 1"",""ShortName"":""nl1"",""TypeChoice"":""Details""},{""LongName"":""Francfort 1"",""ShortName"":""de1"",""TypeChoice"":""Details""},{""LongName"":""France"",""ShortName"":""fr"",""TypeChoice"":""Country""}]", Reg("Favoris"))
               ' An entry naming a server the list lacks is appended to the saved JSON. A new
               ' login must drop it from both the panel and the saved value.
               Registry.SetValue(Cfg, "Favoris", Reg("Favoris").Replace("]", ",{""LongName"":""Gone 1"",""ShortName"":""xx1"",""TypeChoice"":""Details""}]"))
               F.Form_Main = Nothing
               F.Form_Login = Nothing
               AllList.Favoris.Clear()
               m = LogIn()
               Assert.Equal({"Amsterdam 1", "Francfort 1", "France"}, m.pnlfavoris.Controls.Cast(Of Control).Select(Function(r) r.Controls(0).Text))
               Assert.DoesNotContain("Gone 1", Reg("Favoris"))
           End Sub)
    End Sub

    <Fact>
    Public Sub SearchServerinList_EachTypeChoice_AndNoMatch()
        UI(Sub()
               Dim m = LogIn()
               ' The star on row 4 makes Francfort 1 favourite 0, which the Favoris case below
               ' must find.
               Click(m.pnldetails.Controls(4).Controls(2))
               ' Each case holds a saved server, the OriginID expected in its list and the tab
               ' expected to be shown: Allemagne is country 3, Paris 1 is detail row 3 and
               ' Francfort 1 is favourite 0.
               For Each c In {({"{""LongName"":""Allemagne"",""Country_ISO"":""de"",""TypeChoice"":""Country""}", "3", "tbcountry"}),
                              ({"{""LongName"":""Paris 1"",""Country_ISO"":""fr"",""TypeChoice"":""Details""}", "3", "tbdetails"}),
                              ({"{""LongName"":""Francfort 1"",""Country_ISO"":""de"",""TypeChoice"":""Favoris""}", "0", "tbfavoris"})}
                   Registry.SetValue(Cfg, "server", c(0))
                   Assert.True(m.SearchServerinList(), c(0))
                   Assert.Equal(CInt(c(1)), AllList.Selectedsvr.OriginID)
                   Assert.Equal(c(2), m.TabSvrsChoice.SelectedTab.Name)
               Next
               Assert.Equal(Color.FromArgb(151, 193, 144).ToArgb(), m.pnlfavoris.Controls(0).BackColor.ToArgb())
               ' Luxembourg is a listed country, but with ISO xx the search fails, so a matching
               ' name alone is not enough. A failure resets OriginID to -1 and LongName to empty,
               ' and shows the country tab.
               Registry.SetValue(Cfg, "server", "{""LongName"":""Luxembourg"",""Country_ISO"":""xx"",""TypeChoice"":""Country""}")
               Assert.False(m.SearchServerinList())
               Assert.Equal(-1, AllList.Selectedsvr.OriginID)
               Assert.Equal("", AllList.Selectedsvr.LongName)
               Assert.Same(m.tbcountry, m.TabSvrsChoice.SelectedTab)
           End Sub)
    End Sub

    <Fact>
    Public Sub Exclusions_RemovalKeepsRouteLines_BadAddressRefused()
        UI(Sub()
               Dim m = LogIn()
               m.MainTab.SelectedTab = m.tb_exclude
               ' Selecting the item by its text and clicking delete stands for a user removing
               ' that exclusion.
               Dim remove = Sub(ip As String)
                                m.lstexceptips.Items.Cast(Of ListViewItem).First(Function(i) i.Text = ip).Selected = True
                                Click(m.btndelexclusions)
                            End Sub
               ' After three of the default exclusions are removed, the three left keep their
               ' order in the @-joined value, in the route lines and in the list.
               remove("93.17.128.0")
               remove("193.252.23.0")
               remove("80.12.242.0")
               Dim left = {"212.27.48.0", "193.252.22.0", "194.158.122.0"}
               Assert.Equal(String.Join("@", left), Reg("exceptions"))
               ' Each route line starts with vbNewLine, so ExtraExceptIps starts with one too.
               Assert.Equal(String.Concat(left.Select(Function(ip) vbNewLine & "route " & ip & " 255.255.255.0 net_gateway")), m.ExtraExceptIps)
               Assert.Equal(left, m.lstexceptips.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
               For Each ip In left
                   remove(ip)
               Next
               Assert.Equal("", Reg("exceptions"))
               Assert.Equal("", m.ExtraExceptIps)
               ' 300 is over 255, so the address is refused with a format message and nothing is
               ' added.
               m.txt_ip.Text = "300.1.2.3"
               Dim said = Modal(Sub() Click(m.btnaddexclusions))
               Assert.Equal({"Erreur de format, veuillez svp corriger."}, said)
               Assert.Equal(0, m.lstexceptips.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub KillList_TenAtMost_NoDuplicate_NotBriteVan()
        UI(Sub()
               Dim m = LogIn()
               m.MainTab.SelectedTab = m.tb_secure
               ' The helper writes an empty file of the given name, answers the open dialog with
               ' it and returns the texts of the message boxes shown.
               Dim add = Function(name As String) As List(Of String)
                             Dim p = IO.Path.Combine(State, name)
                             IO.File.WriteAllText(p, "")
                             Return Modal(Sub() Click(m.btnaddsecure), file:=p)
                         End Function
               ' The program's own name is refused whatever its letter case, and the message shows
               ' it in lower case. emule.exe is refused as already present.
               Assert.Equal({"Ce nom de fichier (britevan.exe) est interdit."}, add("BriteVan.exe"))
               Assert.Equal({"Ce programme est déjà présent."}, add("emule.exe"))
               ' The two default entries take slots 1 and 2, so app3 to app10 fill slots 3 to 10
               ' without a message, and an eleventh entry is refused with Maximum_excludes.
               For i = 3 To 10
                   Assert.Empty(add("app" & i & ".exe"))
               Next
               Assert.Equal(10, m.lvsecurity.Items.Count)
               Assert.Equal("app10.exe", Reg("secur10"))
               Assert.Equal({Lang.LangStrings.Maximum_excludes}, add("app11.exe"))
               Assert.Equal(10, m.lvsecurity.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub Drop_KillsListedPrograms_AndReconnects()
        UI(Sub()
               Dim m = LogIn()
               ' Copies of /bin/sleep make real processes to kill. One is named utorrent, the
               ' default utorrent.exe entry without its extension. The other is added from the
               ' Security tab with no extension at all.
               Dim exe = IO.Path.Combine(State, "utorrent")
               IO.File.Copy("/bin/sleep", exe)
               ' A program named without an extension, added from the Security tab.
               Dim plain = IO.Path.Combine(State, "sleeper")
               IO.File.Copy("/bin/sleep", plain)
               Modal(Sub() Click(m.btnaddsecure), file:=plain)
               Using p = Process.Start(New ProcessStartInfo(exe, "60") With {.UseShellExecute = False}),
                     p2 = Process.Start(New ProcessStartInfo(plain, "60") With {.UseShellExecute = False})
                   ' With the kill list on, EndVPN after an unrequested drop (ManualEndVPN False,
                   ' VPNState 1) must kill both processes within 5 seconds, log the kill and start
                   ' the reconnect timer.
                   Click(m.cbsecure)
                   m.ManualEndVPN = False
                   m.VPNState = 1
                   m.EndVPN()
                   Assert.True(p.WaitForExit(5000))
                   Assert.True(p2.WaitForExit(5000))
               End Using
               Assert.Contains("Kill process: utorrent", m.FDebug.txtdebug.Text)
               Assert.True(m.tmwaittoconnect.Enabled)
               Assert.Equal(Lang.LangStrings.Waitreconnect2, m.lbl_bigstate.Text)
               ' The reconnect timer is stopped so that it starts no reconnection after this test
               ' ends.
               m.tmwaittoconnect.Enabled = False
           End Sub)
    End Sub

    <Fact>
    Public Sub ConfigFile_TcpAndUdp_MissingProgramFails()
        UI(Sub()
               ' No login happens here: AppPath and ExtraExceptIps are set by hand, and the
               ' private ConfigFile is called by reflection once for each protocol.
               Dim m = F.Form_Main
               m.AppPath = Root & "\"
               m.ExtraExceptIps = vbNewLine & "route 10.1.2.0 255.255.255.0 net_gateway"
               Dim o As New OpenVPN(m) With {.SrvIP = "10.9.9.9"}
               For Each proto In {"tcp", "udp"}
                   o.protocol = proto
                   Assert.True(CallPrivate(o, "ConfigFile"))
                   Dim txt = IO.File.ReadAllText(IO.Path.Combine(Root, "config", "openvpn.cfg"))
                   ' The header lines end in vbCrLf. The remote line uses port 443 and is followed
                   ' directly by the extra routes. explicit-exit-notify appears for udp only.
                   Assert.StartsWith("client" & vbCrLf & "dev tun" & vbCrLf & "proto " & proto & vbCrLf, txt)
                   Assert.Contains("management 127.0.0.1 13010" & vbCrLf & "management-hold" & vbCrLf & "management-query-passwords" & vbCrLf & "remote 10.9.9.9 443" & vbNewLine & "route 10.1.2.0 255.255.255.0 net_gateway" & vbCrLf & "<ca>", txt)
                   Assert.Equal(proto = "udp", txt.Contains("explicit-exit-notify 3" & vbCrLf))
               Next
               ' With AppPath set to the state folder, which lacks the install folder's layout,
               ' ConfigFile must return False.
               m.AppPath = State & "\"
               Assert.False(CallPrivate(o, "ConfigFile"))
           End Sub)
    End Sub

    ''' <summary>An OpenVPN of m connected to a loopback listener standing in for the management port.</summary>
    Private Shared Function Management(m As Form_Main) As Socket
        ' The OpenVPN object's private socket is set and connected through its own
        ' ConnectCallback, so it talks to the accepted peer as it would to the management port.
        ' The listener stops after its one accept, and the pump waits for the "Socket connected"
        ' debug line.
        Dim l As New TcpListener(IPAddress.Loopback, 0)
        l.Start()
        Dim o As New OpenVPN(m)
        Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        o.GetType().GetField("sOpenVPN", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(o, s)
        s.BeginConnect(l.LocalEndpoint, Sub(ar) CallPrivate(o, "ConnectCallback", ar), s)
        Dim peer = l.AcceptSocket()
        l.Stop()
        Pump(Function() m.FDebug.txtdebug.Text.Contains("Socket connected"), 10, "management connection")
        Return peer
    End Function

    Private Shared Sub Say(peer As Socket, line As String)
        ' Each line is sent as ASCII ending in CRLF.
        peer.Send(Text.Encoding.ASCII.GetBytes(line & vbCrLf))
    End Sub

    Private Shared Function Heard(peer As Socket) As String
        ' Waits until bytes arrive, then returns all the bytes available at that moment as one
        ' string.
        Pump(Function() peer.Available > 0, 10, "a management command")
        Dim b(peer.Available - 1) As Byte
        peer.Receive(b)
        Return Text.Encoding.ASCII.GetString(b)
    End Function

    <Fact>
    Public Sub Management_HoldLogAuthStatesToConnected()
        UI(Sub()
               Dim m = LogIn()
               ' This click turns IP checking off (checkip 1 to 0) before the connection is
               ' driven.
               Click(m.cbverifip)
               m.VPNState = 1
               Using peer = Management(m)
                   ' The handshake is expected in this order: the HOLD notice is answered with
                   ' "log on", its SUCCESS with "hold release", the password prompt with the
                   ' username, and the username's SUCCESS with the password.
                   Say(peer, ">HOLD:Waiting for hold release")
                   Assert.Equal("log on" & vbCrLf, Heard(peer))
                   Assert.Equal(Lang.LangStrings.State_StartOpenvpn, m.lbl_state.Text)
                   Assert.Equal(Lang.LangStrings.DisconnectVPN, m.btn_vpn.Text)
                   Say(peer, "SUCCESS: real-time log notification set to ON")
                   Assert.Equal("hold release" & vbCrLf, Heard(peer))
                   ' The prompt split across two reads.
                   peer.Send(Text.Encoding.ASCII.GetBytes(">PASSWORD:Need 'Auth' user"))
                   Idle(300)
                   Say(peer, "name/password")
                   Assert.Equal("username Auth ""demo""" & vbCrLf, Heard(peer))
                   Say(peer, "SUCCESS: 'Auth' username entered, but not yet verified")
                   Assert.Equal("password Auth ""demo1234""" & vbCrLf, Heard(peer))
                   For Each c In {({">LOG:1650000000,I,TLS: Initial packet from [AF_INET]10.9.9.9:443", Lang.LangStrings.State_ConnectedVPNServer}),
                                  ({">LOG:1650000001,,Successful ARP Flush on interface [12] {ABC}", Lang.LangStrings.State_configureload})}
                       Say(peer, c(0))
                       Pump(Function() m.lbl_state.Text = c(1), 10, c(1))
                   Next
                   Assert.DoesNotContain("LOG:1650000000", m.FDebug.txtdebug.Text)
                   ' "Initialization Sequence Completed" must show Connected, start the connected
                   ' timer, show the active panel, flush DNS and set the default network's DNS to
                   ' static.
                   Say(peer, ">LOG:1650000002,I,Initialization Sequence Completed")
                   Pump(Function() m.lbl_bigstate.Text = Lang.LangStrings.Connected, 10, "connected")
                   Assert.True(m.tm_connected.Enabled)
                   Assert.True(m.pnl_active.Visible)
                   Assert.Contains("flushdns", Stub("ipconfig.log"))
                   Assert.Equal("static", Stub(IO.Path.Combine("dns", AllList.DefNetwork.Name)).Trim())
                   m.tm_connected.Enabled = False
                   ' Ended here, so the port closing below ends nothing after this test.
                   m.VPNState = 0
               End Using
           End Sub)
    End Sub

    <Fact>
    Public Sub Management_ErrorsAndDrops()
        UI(Sub()
               Dim m = LogIn()
               ' Each case holds a log text and the error title it must show ("" for none). Each
               ' case must end the connection, and only "Connection reset" starts the reconnect
               ' timer.
               For Each c In {({"Verification Failed: 'Auth'", Lang.LangStrings.Error_title_9}),
                              ({"Cannot load CA certificate file ca.crt", Lang.LangStrings.Error_title_6}),
                              ({"All TAP-Windows adapters on this system are currently in use.", Lang.LangStrings.Error_title_7}),
                              ({"There are no TAP-Win32 adapters on this system.", Lang.LangStrings.Error_title_7}),
                              ({"This version of OpenVPN requires a TAP-Windows driver", Lang.LangStrings.Error_title_7}),
                              ({"Connection reset, restarting [0]", ""}),
                              ({"SIGTERM[hard,] received, process exiting", ""})}
                   F.Form_Error = Nothing
                   ' ManualEndVPN is True only for SIGTERM, so that line counts as a requested
                   ' stop.
                   m.ManualEndVPN = c(0).StartsWith("SIGTERM")
                   m.VPNState = 1
                   Using peer = Management(m)
                       Say(peer, ">LOG:1650000000,N," & c(0))
                       Pump(Function() m.VPNState = 0, 10, c(0))
                       If c(1) <> "" Then Assert.Equal(c(1), ErrorShown())
                       Assert.Equal(c(0).StartsWith("Connection"), m.tmwaittoconnect.Enabled)
                       m.tmwaittoconnect.Enabled = False
                   End Using
               Next
               ' OpenVPN gone: its management port closed, or reset.
               For Each abort In {False, True}
                   m.ManualEndVPN = True
                   m.VPNState = 1
                   Dim peer = Management(m)
                   ' A linger time of 0 makes Close send a reset instead of a normal close. In
                   ' both cases the connection must be seen as gone and VPNState return to 0.
                   If abort Then peer.LingerState = New LingerOption(True, 0)
                   peer.Close()
                   Pump(Function() m.VPNState = 0, 10, If(abort, "reset", "closed") & " port")
               Next
           End Sub)
    End Sub

    <Fact>
    Public Sub IpCheck_UnchangedAddressEndsConnection()
        UI(Sub()
               Dim m = LogIn()
               ' VPNState is forced to 1 with no tunnel. VerifConnect must then show error 11 and
               ' set VPNState back to 0.
               m.VPNState = 1
               m.VerifConnect()
               Assert.Equal(Lang.LangStrings.Error_title_11, ErrorShown())
               Assert.Equal(0, m.VPNState)
           End Sub)
    End Sub

    <Fact>
    Public Sub Ports_NoPortsAndNakShowTheirErrors()
        UI(Sub()
               ' An account without ports must show error title 1 and enable the button again. A
               ' NAK reply passed straight to WebResponse must show error title 2 and leave the
               ' list empty.
               Dim m = LogIn("noports", "noports1")
               Click(m.btn_getports)
               Assert.Equal(Lang.LangStrings.Error_title_1, ErrorShown())
               Assert.True(m.btn_getports.Enabled)
               F.Form_Error = Nothing
               m.WebResponse(5, "NAK")
               Assert.Equal(Lang.LangStrings.Error_title_2, ErrorShown())
               Assert.Equal(0, m.lst_ports.Items.Count)
           End Sub)
    End Sub

    <Fact>
    Public Sub ErrorWindow_EveryNumberInBothLanguages_TapRepair()
        UI(Sub()
               F.Form_Main.AppPath = Root & "\"
               For Each lng In {"fr", "en"}
                   Lang.setLang(lng)
                   ' ShowError(nb) must show the texts whose suffix is nb+1, so nb 4 shows
                   ' Error_title_5. The account button shows for 0 to 3 and the resolve button for
                   ' 4 and 6 only.
                   For nb = 0 To 10
                       F.Form_Error = Nothing
                       Dim e = F.Form_Error
                       e.Show()
                       e.ShowError(nb)
                       Dim key = "_" & (nb + 1)
                       Assert.Equal(CallByName(Lang.LangStrings, "Error_title" & key, CallType.Get), e.lbl_title.Text)
                       Assert.Equal(CallByName(Lang.LangStrings, "Error_description" & key, CallType.Get), e.txt_description.Text)
                       Assert.Equal(CallByName(Lang.LangStrings, "Error_resolv" & key, CallType.Get), e.txt_resolv.Text)
                       Assert.Equal(nb <= 3, e.btn_goaccount.Visible)
                       Assert.Equal(nb = 4 Or nb = 6, e.btn_resolv.Visible)
                   Next
               Next
               ' The resolve button of error 6 reinstalls tap0901 and reports in French.
               F.Form_Error = Nothing
               F.Form_Error.Show()
               F.Form_Error.ShowError(6)
               Dim said = Modal(Sub() Click(F.Form_Error.btn_resolv))
               Assert.Equal("installed tap0901", Stub("tap.txt").Trim())
               Assert.Equal({"Connexion réinitialisée avec succès."}, said)
           End Sub)
    End Sub

    <Fact>
    Public Sub DebugLog_CopySaveClear()
        UI(Sub()
               Dim d = F.Form_Main.FDebug
               d.Show()
               d.txtdebug.Text = "log text"
               ' OnLinkClicked is protected, so it is invoked by reflection with the label's first
               ' link to stand for a click.
               Dim link = Sub(l As LinkLabel) GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(l, {New LinkLabelLinkClickedEventArgs(l.Links(0))})
               link(d.lbl_copy)
               Assert.Equal("log text", Clipboard.GetText())
               Dim file = IO.Path.Combine(State, "log.txt")
               ' Saving goes through the save dialog, which Modal answers with a path in the state
               ' folder. The file must then hold exactly the log text.
               Dim said = Modal(Sub() link(d.linklblsave), file:=file)
               Assert.Equal({"Sauvegarde effectuée avec succès"}, said)
               Assert.Equal("log text", IO.File.ReadAllText(file))
               link(d.linklbldelete)
               Assert.Equal("", d.txtdebug.Text)
               ' Closing the debug window only hides it and does not dispose it, so FDebug can
               ' still be shown later.
               d.Close()
               Assert.False(d.Visible)
               Assert.False(d.IsDisposed)
           End Sub)
    End Sub
End Class
