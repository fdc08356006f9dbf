Imports System.Reflection
Imports Microsoft.Win32

''' <summary>One test per job of the program, each started where a user starts it.</summary>
Public Class Jobs

    <Fact>
    Public Sub Start_FirstRunDefaults_SavedLogin_AutoLogin()
        ' Fresh has just emptied the registry, so showing the login window is what writes the
        ' first-run values checked next. The schtasks state file must also name BriteVan, so a
        ' start-up task was requested.
        UI(Sub()
               ShowLogin()
               Assert.Equal("0", Reg("autologin"))
               Assert.Equal("TCP", Reg("protocol"))
               Assert.Equal("utorrent.exe", Reg("secur01"))
               Assert.Contains("BriteVan", Stub("schtasks.txt"))
               ' The account is marked paid before any login is expected to reach the main window.
               ' The saved login, password and autologin flag must then make a new login window
               ' fill its boxes and log in without a click.
               Http("test/paid?username=demo")
               Registry.SetValue(Cfg, "login", "demo")
               Registry.SetValue(Cfg, "password", "demo1234")
               Registry.SetValue(Cfg, "autologin", "1")
               ' Dropping the default instance makes ShowLogin build a new window, which starts
               ' from the registry values just written.
               F.Form_Login = Nothing
               Dim l = ShowLogin()
               Assert.Equal("demo", l.txtlogin.Text)
               Assert.Equal("demo1234", l.txtpass.Text)
               Pump(Function() F.Form_Main.Visible AndAlso Not l.Visible, 30, "auto-login")
               Assert.Equal("demo", F.Form_Main.lbl_username.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub LogIn_EnterInPassword()
        UI(Sub()
               Http("test/paid?username=demo")
               Dim l = ShowLogin()
               l.txtlogin.Text = "demo"
               l.txtpass.Text = "demo1234"
               ' OnKeyPress is protected, so it is invoked by reflection to stand for Enter
               ' (ChrW(13)) typed in the password box. This must log in the way the connect button
               ' does.
               GetType(Control).GetMethod("OnKeyPress", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(l.txtpass, {New KeyPressEventArgs(ChrW(13))})
               Pump(Function() F.Form_Main.Visible, 30, "main window")
               Assert.False(l.Visible)
               Assert.Equal("demo", Accountvar.Account.Username)
               Assert.Equal("demo", Reg("login"))
               ' The registry must not hold the typed password as is, yet a new login window must
               ' show it again.
               Assert.NotEqual("demo1234", Reg("password"))
               F.Form_Login = Nothing
               Assert.Equal("demo1234", ShowLogin().txtpass.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub MainWindow_ListsSelectionTray()
        UI(Sub()
               ' ShowLogin runs first so the first-run defaults exist before a saved server is
               ' written. The window is then dropped, so LogIn builds a new one.
               ShowLogin()
               F.Form_Login = Nothing
               Registry.SetValue(Cfg, "server", "{""LongName"":""Paris 1"",""Country_ISO"":""fr"",""TypeChoice"":""Details""}")
               Dim m = LogIn()
               Assert.False(F.Form_Error.Visible)
               ' Five server rows are expected. In each row, control 0 is the name and control 3
               ' is the user count followed by a French word.
               Assert.Equal(5, m.pnldetails.Controls.Count)
               Dim row = m.pnldetails.Controls(2)
               Assert.Equal("Luxembourg 1", row.Controls(0).Text)
               Assert.Equal(AllList.Svrs.Serveurs(2).NBUsers & " Utilisateurs", row.Controls(3).Text)
               Assert.Equal({"Pays-bas", "Luxembourg", "France", "Allemagne"}, m.pnlcountry.Controls.Cast(Of Control).Select(Function(c) c.Controls(0).Text))
               Assert.Equal("Paris 1", AllList.Selectedsvr.LongName)
               Assert.Same(m.tbdetails, m.TabSvrsChoice.SelectedTab)
               ' Row 3 is Paris 1, the saved server, so it must carry the colour expected on the
               ' selected row.
               Assert.Equal(Color.FromArgb(151, 193, 144).ToArgb(), m.pnldetails.Controls(3).BackColor.ToArgb())
               Assert.Equal("Paris 1", AllList.FrmSystray.lbl_serv1.Text)
               Assert.True(m.btn_vpn.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub ChooseServer_DetailsThenCountry()
        UI(Sub()
               Dim m = LogIn()
               ' Clicking the name label of row 1 selects Amsterdam 2 as a Details choice. The
               ' country panel's first entry stays white.
               Click(m.pnldetails.Controls(1).Controls(0))
               Assert.Equal("Amsterdam 2", AllList.Selectedsvr.LongName)
               Assert.Equal("Details", AllList.Selectedsvr.TypeChoice)
               Assert.Equal(Color.White.ToArgb(), m.pnlcountry.Controls(0).BackColor.ToArgb())
               Assert.Equal(Color.FromArgb(151, 193, 144).ToArgb(), m.pnldetails.Controls(1).BackColor.ToArgb())
               ' Clicking a country entry itself, here index 3, must select it by name and ISO
               ' code and clear the colour of the detail row chosen before.
               Click(m.pnlcountry.Controls(3))
               Assert.Equal("Allemagne", AllList.Selectedsvr.LongName)
               Assert.Equal("de", AllList.Selectedsvr.Country_ISO)
               Assert.Equal("Country", AllList.Selectedsvr.TypeChoice)
               Assert.Equal(Color.White.ToArgb(), m.pnldetails.Controls(1).BackColor.ToArgb())
           End Sub)
    End Sub

    <Fact>
    Public Sub Favourites_StarAddsAndRemoves()
        UI(Sub()
               Dim m = LogIn()
               ' Control 2 of a row is its star. On row 3 it adds Paris 1 to favourites and to the
               ' Favoris JSON; the same star on the favourites row removes it, leaving an empty
               ' JSON array.
               Click(m.pnldetails.Controls(3).Controls(2))
               Assert.Equal("Paris 1", m.pnlfavoris.Controls(0).Controls(0).Text)
               Assert.Contains("""LongName"":""Paris 1""", Reg("Favoris"))
               Click(m.pnlfavoris.Controls(0).Controls(2))
               Assert.Equal(0, m.pnlfavoris.Controls.Count)
               Assert.Equal("[]", Reg("Favoris"))
           End Sub)
    End Sub

    <Fact>
    Public Sub Connect_WritesConfigThenAdapterError()
        UI(Sub()
               Dim m = LogIn()
               Dim cfg = IO.Path.Combine(Root, "config", "openvpn.cfg")
               ' The old config file is deleted so that the later read proves this connection
               ' attempt wrote it.
               If IO.File.Exists(cfg) Then IO.File.Delete(cfg)
               Click(m.pnldetails.Controls(1).Controls(0))
               ' Connecting is expected to end on error title 7, but only after the config file is
               ' written and the chosen server is saved.
               m.btn_vpn.PerformClick()
               Assert.Equal(Lang.LangStrings.Error_title_7, ErrorShown())
               Dim txt = IO.File.ReadAllText(cfg)
               Assert.Contains("proto tcp" & vbCrLf, txt)
               Assert.Contains("remote 127.0.0.3 443" & vbNewLine & "route 93.17.128.0 255.255.255.0 net_gateway", txt)
               Assert.Contains("""LongName"":""Amsterdam 2""", Reg("server"))
               ' After the error the state falls back to 0 and the button is enabled again. Its
               ' text is asserted as the Connecting string.
               Pump(Function() m.VPNState = 0 AndAlso m.btn_vpn.Enabled, 10, "disconnected state")
               Assert.Equal(Lang.LangStrings.Connecting, m.btn_vpn.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Settings_SavedAndReadBack()
        UI(Sub()
               Dim m = LogIn()
               Assert.Equal("Connectez-vous à votre compte", F.Form_Login.lbl_title.Text)
               ' Each click changes one setting from its first-run default. Autostart off removes
               ' BriteVan from the schtasks file, UDP replaces TCP, English replaces French, and
               ' close confirmation turns on.
               Click(m.cbautostart)
               Click(m.cb_udp)
               Click(m.cb_langen)
               Click(m.cbconfirmclose)
               Assert.Equal("0", Reg("winstart"))
               Assert.DoesNotContain("BriteVan", Stub("schtasks.txt"))
               Assert.Equal("UDP", Reg("protocol"))
               Assert.Equal("en", Reg("lang"))
               Assert.Equal("1", Reg("askclose"))
               ' AskClose is cleared before the window is dropped. A confirmation closed
               ' unanswered would end the program (see Press).
               m.AskClose = False
               F.Form_Main = Nothing
               F.Form_Login = Nothing
               ' A second login must read every changed setting back into its box, and the
               ' language change must also reach Lang and the login title.
               m = LogIn()
               Assert.False(m.cbautostart.Checked)
               Assert.True(m.cb_udp.Checked)
               Assert.False(m.cb_tcp.Checked)
               Assert.True(m.cb_langen.Checked)
               Assert.True(m.AskClose)
               Assert.Equal("Subscription expired", Lang.LangStrings.Error_title_4)
               Assert.Equal("Log in to your account", F.Form_Login.lbl_title.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub KillList_AddRemoveEnable()
        UI(Sub()
               Dim m = LogIn()
               m.MainTab.SelectedTab = m.tb_secure
               ' The file dialog needs an existing file, so an empty one is written in the state
               ' folder and Modal answers the dialog with its path.
               Dim app = IO.Path.Combine(State, "game.exe")
               IO.File.WriteAllText(app, "")
               Modal(Sub() Click(m.btnaddsecure), file:=app)
               Assert.Equal("game.exe", m.lvsecurity.Items(2).Text)
               Assert.Equal("game.exe", Reg("secur03"))
               m.lvsecurity.Items(0).Selected = True
               ' Deleting item 0 empties secur01 and leaves the later entries in list order.
               Click(m.btndelsecure)
               Assert.Equal("", Reg("secur01"))
               Assert.Equal({"emule.exe", "game.exe"}, m.lvsecurity.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
               Click(m.cbsecure)
               Assert.True(m.SecurityState)
               Assert.Equal("1", Reg("securchoice"))
           End Sub)
    End Sub

    <Fact>
    Public Sub Exclusions_AddBecomesRouteLine()
        UI(Sub()
               Dim m = LogIn()
               m.MainTab.SelectedTab = m.tb_exclude
               m.txt_ip.Text = "10.1.2.3"
               Click(m.btnaddexclusions)
               Assert.Equal("10.1.2.0", m.lstexceptips.Items(6).Text)
               Assert.EndsWith("@80.12.242.0@10.1.2.0", Reg("exceptions"))
               Assert.EndsWith("0.12.242.0 255.255.255.0 net_gateway" & vbNewLine & "route 10.1.2.0 255.255.255.0 net_gateway", m.ExtraExceptIps)
               Assert.Equal("", m.txt_ip.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Ports_FetchedIntoList()
        UI(Sub()
               Dim m = LogIn()
               Click(m.btn_getports)
               ' The ports arrive asynchronously, so the test pumps until three items exist: a
               ' French header item plus the two ports returned for demo.
               Pump(Function() m.lst_ports.Items.Count = 3, 20, "ports")
               Assert.Equal({"Liste de mes ports", "40001", "40002"}, m.lst_ports.Items.Cast(Of String))
               Assert.False(m.lbl_portsloading.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub Help_DebugLogAndRepairs()
        UI(Sub()
               Dim m = LogIn()
               Click(m.BtnShowDebug)
               Assert.True(m.FDebug.Visible)
               m.AddDebug("line one" & vbCrLf)
               Assert.Contains("line one", m.FDebug.txtdebug.Text)
               ' Each repair button shows one message box, which Modal answers with OK and
               ' collects. The state files record that the service and the tap0901 driver were
               ' installed.
               Dim said = Modal(Sub() Click(m.btn_loadservice))
               Assert.Equal("installed", Stub("openvpnserv.txt").Trim())
               said.AddRange(Modal(Sub() Click(m.btn_createconnexion)))
               Assert.Equal("installed tap0901", Stub("tap.txt").Trim())
               Assert.Equal({Lang.LangStrings.Procedure_ok, Lang.LangStrings.Procedure_ok}, said)
           End Sub)
    End Sub

    <Fact>
    Public Sub Account_NameAndValidity()
        UI(Sub()
               Dim m = LogIn()
               ' The name and validity labels come from the account data the login reply filled.
               Assert.Equal("demo", m.lbl_username.Text)
               Assert.Equal("31/12/2030", m.lbl_validity.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Update_OfferedDownloadedRun()
        UI(Sub()
               Dim m = LogIn()
               m.MainTab.SelectedTab = m.tb_settings
               Assert.True(m.pnl_update.Visible)
               Assert.Equal("Dernière version: 54", m.lbl_update_lastver.Text)
               ' Close confirmation is turned on so that running the installer later asks the
               ' Confirm_close question.
               Click(m.cbconfirmclose)
               ' With UpdateUrl pointing at a missing path, the download fails: the last-version
               ' label empties and one box offers the website. The finally restores the working
               ' URL for the rest of the test and for later tests.
               BriteVan.My.Settings("UpdateUrl") = Api & "missing/"
               Try
                   Dim failed = Modal(Sub()
                                          Click(m.lbl_update_go)
                                          Pump(Function() m.lbl_update_lastver.Text = "", 10, "failed download")
                                      End Sub)
                   Assert.Equal({Lang.LangStrings.UpdateOnWebsite}, failed)
               Finally
                   BriteVan.My.Settings("UpdateUrl") = Api
               End Try
               ' The failed attempt must not have run the installer.
               Assert.Equal("", Stub("installer.log"))
               ' With the working URL the installer runs and appends to installer.log. Idle gives
               ' the close confirmation time to appear, and answering No keeps the program open.
               Dim said = Modal(Sub()
                                    Click(m.lbl_update_go)
                                    Pump(Function() Stub("installer.log") <> "", 30, "installer run")
                                    Idle(1000)
                                End Sub, DialogResult.No)
               Assert.StartsWith("ran ", Stub("installer.log"))
               Assert.Equal({Lang.LangStrings.Confirm_close}, said)
           End Sub)
    End Sub

    <Fact>
    Public Sub Tray_RestoreMenuAndConfirmClose()
        UI(Sub()
               Dim m = LogIn()
               ' Minimizing needs a window manager, which Xvfb lacks: hidden as Form_Main_Resize hides it.
               m.Hide()
               ' A click on the tray icon: Mono's NotifyIcon raises Click, then MouseClick, from its mouse-up.
               Dim tray = Sub(b As MouseButtons) GetType(NotifyIcon).GetMethod("OnMouseUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(m.ntfyicon, {New MouseEventArgs(b, 1, 0, 0, 0)})
               ' Left click restores the hidden window in normal state. Right click shows the tray
               ' window with the selected server; with none saved, that is Pays-bas.
               tray(MouseButtons.Left)
               Assert.True(m.Visible)
               Assert.Equal(FormWindowState.Normal, m.WindowState)
               tray(MouseButtons.Right)
               Assert.True(AllList.FrmSystray.Visible)
               Assert.Equal("Pays-bas", AllList.FrmSystray.lbl_serv1.Text)
               Click(m.cbconfirmclose)
               ' With close confirmation on, clicking the close picture asks Confirm_close, and No
               ' leaves the window open.
               Dim said = Modal(Sub() Click(m.pb_close), DialogResult.No)
               Assert.Equal({Lang.LangStrings.Confirm_close}, said)
               Assert.True(m.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub ErrorWindow_ServiceErrorResolved()
        UI(Sub()
               ' French is set so the title can be compared literally. AppPath is set by hand
               ' because no login ran Form_Main_Load.
               Lang.setLang("fr")
               F.Form_Main.AppPath = Root & "\"
               ' Error 4 is the OpenVPN service error. Its window must offer the resolve button,
               ' which reinstalls the service and reports in French.
               F.Form_Main.CreateError(4)
               Assert.Equal("Service OpenVPN indisponible", ErrorShown())
               Assert.True(F.Form_Error.btn_resolv.Visible)
               Dim said = Modal(Sub() Click(F.Form_Error.btn_resolv))
               Assert.Equal("installed", Stub("openvpnserv.txt").Trim())
               Assert.Equal({"La procédure est terminée, le service est bien réinstallé."}, said)
           End Sub)
    End Sub
End Class
