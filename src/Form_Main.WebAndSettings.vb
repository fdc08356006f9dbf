' Handles answers to numbered web requests on the main form and saves the user's settings to the
' config registry key. WebResponse moves itself onto the UI thread and then branches on the
' request number. Request 4 builds the server and country lists, prunes the favourites and
' restores the saved selection. Request 5 fills the port list from XML, 7 compares IP addresses to
' confirm the tunnel, and 2 checks a server IP before starting the VPN. SearchServerinList reads
' the saved selection and highlights its panel, while SearchServerinList_Basic only tests that a
' selection still exists; the checkbox handlers write each option as "1"/"0" or a short value.
Imports System.IO
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Net
Imports System.ServiceProcess
Imports System.Security.Cryptography
Imports System.Xml
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Form_Main
    Inherits Form

    ''' <summary>
    ''' Set while cbdnsleak_CheckedChanged flips the box back in code, so the CheckedChanged event
    ''' this raises returns at once instead of writing the registry or showing the message again.
    ''' </summary>
    Private DNSLeakReverting As Boolean = False

    ''' <summary>
    ''' webNB says which request answered and webInfos carries its body or an error code; it may be
    ''' called from any thread.
    ''' </summary>
    Public Sub WebResponse(ByVal webNB As Integer, ByVal webInfos As String)
        '################################################# Mise à jour des panels #################################################
        If Me.InvokeRequired Then
            ' Off the UI thread the same method is re-invoked through Invoke, so every control
            ' update below runs on the form's thread; Invoke waits until that call has finished.
            Dim d As New WebResponseCallback(AddressOf WebResponse)
            Call Me.Invoke(d, New Object() {webNB, webInfos})
        Else
            ' Either error code stops here whatever webNB is: the error form is shown and EndVPN
            ' is called, so none of the request branches below run.
            If webInfos = "error_connect" Or webInfos = "error_unknow" Then
                Form_Error.Show()
                Form_Error.ShowCustomerError("Erreur lors de la requête internet", "Une erreur est survenue lors de la requête internet." & vbCrLf & "(" & webInfos & ")", "Redémarrez votre ordinateur, si le problème persiste, merci de réinstaller le logiciel BriteVan afin d'enregistrer à nouveau vos paramètres.")
                EndVPN()
            Else
                '################################################# Récupération des serveurs #################################################
                If webNB = 4 Then
                    '################################################# Récupération du nombre de NBUsers pour chaque serveurs #################################################

                    Try
                        ' The three server panels are disabled while their rows are rebuilt, so
                        ' entries cannot be clicked while the index lists behind them are still
                        ' being filled.
                        pnlcountry.Enabled = False
                        pnlfavoris.Enabled = False
                        pnldetails.Enabled = False

                        Dim AllInfos() As String = Split(webInfos, vbCrLf)
                        Svrs = JsonConvert.DeserializeObject(AllInfos(0), GetType(HttpInfos_Svr))
                        Country = JsonConvert.DeserializeObject(AllInfos(1), GetType(HttpInfos_Country))

                        'Ajout des serveurs sur l'interface + récupération du nombre d'utilisateurs connectés à chaque serveur
                        For Each svr As SvrInfos In Svrs.Serveurs
                            ' Rows are added in Svrs.Serveurs order, and the ID that FindIndex
                            ' returns further down is used directly as an index into
                            ' Allstar_Details, so the two must keep the same order.
                            AddSvrLst_Details(svr.LongName, svr.Country_ISO, svr.NBUsers)
                            ' DoEvents lets the form repaint and handle input between rows, since
                            ' the whole list is built on the UI thread.
                            Application.DoEvents()
                        Next

                        'Ajout des pays disponibles
                        For Each pays As CountryInfos In Country.Country

                            ' Countries are added in Country.Country order, matching the indexes
                            ' later used for Allstar_Country and panel.Tag.
                            AddSvrLst_Country(pays.LongName, pays.ShortName)
                            Application.DoEvents()
                        Next

                        ' Favourites are stored as one JSON array string; the default "" is
                        ' returned when the value does not exist.
                        Dim favoris_json As String = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "Favoris", "")

                        ' A stored string of 15 characters or fewer counts as "no favourites":
                        ' "[]" has length 2, so the matching, cleanup and save are all skipped.
                        If favoris_json.Length > 15 Then
                            Favoris = JsonConvert.DeserializeObject(Of List(Of Favoris_str))(favoris_json)

                            ' Each saved favourite is matched by LongName against the freshly
                            ' loaded lists; matches get a favourites row and a full star, and
                            ' entries whose name is no longer found are collected in AllSvrEx.
                            Dim ID As Integer = -1
                            Dim AllSvrEx As New List(Of Favoris_str)
                            Dim i As Integer = 0
                            For Each svr As Favoris_str In Favoris

                                ID = -1 'reinitialisation de la variable
                                If svr.TypeChoice = "Country" Then
                                    ' FindIndex returns -1 when no country has this LongName. When
                                    ' the name is found, the ShortName must also match; a
                                    ' favourite whose name matches but whose code differs is
                                    ' neither shown nor removed.
                                    ID = Country.Country.FindIndex(Function(i_country As CountryInfos) i_country.LongName = svr.LongName)

                                    If ID <> -1 Then
                                        If Country.Country(ID).LongName = svr.LongName And Country.Country(ID).ShortName = svr.ShortName Then
                                            ' Keeps a favourite already shown in the favourites
                                            ' panel from being added a second time.
                                            If Not PresentFavorisByTexte(svr.LongName, "Country") Then

                                                AddSvrLst_Favoris(svr.LongName, svr.ShortName, ID, "Country", False)

                                                Allstar_Country(ID).Image = My.Resources.star_full
                                            End If
                                        End If
                                    Else
                                        ' Stale entries are copied aside and removed after the
                                        ' loop, because removing from Favoris while For Each is
                                        ' enumerating it would throw.
                                        Dim svr_ex As New Favoris_str
                                        svr_ex.LongName = svr.LongName
                                        svr_ex.ShortName = svr.ShortName
                                        svr_ex.TypeChoice = svr.TypeChoice
                                        AllSvrEx.Add(svr_ex)
                                    End If
                                ElseIf svr.TypeChoice = "Details" Then
                                    ' Details favourites are matched on server LongName and then
                                    ' confirmed on ShortName; the flag code passed to the row
                                    ' comes from the server list, not from the saved entry.
                                    ID = Svrs.Serveurs.FindIndex(Function(i_svr As SvrInfos) i_svr.LongName = svr.LongName)

                                    If ID <> -1 Then
                                        If Svrs.Serveurs(ID).LongName = svr.LongName And Svrs.Serveurs(ID).ShortName = svr.ShortName Then
                                            If Not PresentFavorisByTexte(svr.LongName, "Details") Then

                                                AddSvrLst_Favoris(svr.LongName, Svrs.Serveurs(ID).Country_ISO, ID, "Details", False)

                                                Allstar_Details(ID).Image = My.Resources.star_full
                                            End If
                                        End If
                                    Else
                                        Dim svr_ex As New Favoris_str
                                        svr_ex.LongName = svr.LongName
                                        svr_ex.ShortName = svr.ShortName
                                        svr_ex.TypeChoice = svr.TypeChoice
                                        AllSvrEx.Add(svr_ex)
                                    End If
                                End If
                                i = i + 1
                            Next

                            Dim ID_del As Integer = -1
                            For Each svr As Favoris_str In AllSvrEx
                                ' FindIndex finds only the first entry with this LongName, so each
                                ' stale duplicate needs its own AllSvrEx entry to be removed.
                                ID_del = Favoris.FindIndex(Function(i_svr As Favoris_str) i_svr.LongName = svr.LongName)
                                If ID_del <> -1 Then
                                    Favoris.RemoveAt(ID_del)
                                End If
                                ID_del = -1
                            Next
                            ' SaveFavoris is called after the cleanup whether or not anything was
                            ' removed.
                            SaveFavoris()
                        End If

                        Application.DoEvents()

                        ' The saved selection is a JSON SelectedSvr_Str under "server"; a value
                        ' shorter than 10 characters is treated as missing and replaced with the
                        ' default server before searching.
                        Dim Server1 = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", "").ToString

                        If Server1.Length < 10 Then
                            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", AllList.Defaut_server1)
                        End If
                        ' If the saved selection is not among the loaded panels, the default is
                        ' written and searched again. If that search also fails,
                        ' SearchServerinList has already blanked Selectedsvr, and the auto-connect
                        ' test below sees TypeChoice as "".
                        If Not SearchServerinList() Then
                            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", AllList.Defaut_server1)
                            SearchServerinList()
                        End If

                        FrmSystray.lbl_serv1.Text = Selectedsvr.LongName
                        ' The flag image is looked up in resources by the Country_ISO string;
                        ' ResourceManager.GetObject returns Nothing for an unknown name.
                        FrmSystray.pb_serv1.Image = My.Resources.ResourceManager.GetObject(Selectedsvr.Country_ISO)

                        ' "last" holds the previously used server as JSON; it fills the systray's
                        ' second slot only when it still exists in the current lists, otherwise
                        ' that panel is hidden.
                        Dim Server2 = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", "")

                        If Server2 <> "" Then
                            Dim Selectedsvr2 As SelectedSvr_Str = JsonConvert.DeserializeObject(Of SelectedSvr_Str)(Server2)
                            If SearchServerinList_Basic(Selectedsvr2) Then
                                'Remplissage labels servers
                                FrmSystray.pb_serv2.Image = My.Resources.ResourceManager.GetObject(Selectedsvr2.Country_ISO)
                                FrmSystray.lbl_serv2.Text = Selectedsvr2.LongName
                            Else
                                FrmSystray.pnl_serv2.Visible = False
                            End If
                        Else
                            FrmSystray.pnl_serv2.Visible = False
                        End If

                        Application.DoEvents()

                        ' The panels are re-enabled and the VPN button shown only after the lists
                        ' and the selection are in place.
                        pnlcountry.Enabled = True
                        pnlfavoris.Enabled = True
                        pnldetails.Enabled = True
                        btn_vpn.Visible = True

                        ' Auto-connect needs the setting at 1 and a selection that survived the
                        ' search; an empty TypeChoice means SearchServerinList matched nothing.
                        If AutoConnect = 1 And Selectedsvr.TypeChoice <> "" Then
                            ConnectVPN()
                        End If
                    Catch ex As Exception
                        ' Any failure while parsing or building the lists ends here; the same
                        ' language string is passed as both message and hint.
                        Form_Error.Show()
                        Form_Error.ShowCustomerError(Lang.LangStrings.Error_GetServers_title, Lang.LangStrings.Error_GetServers, Lang.LangStrings.Error_GetServers)
                    End Try

                    Try
                        ' GoToFavoris is set by SearchServerinList when the selection is a
                        ' favourite. The favourites panel is scrolled to the stored offset only
                        ' when there are more than nine favourites, and the flag is cleared either
                        ' way; a scroll value out of range throws and is swallowed by the empty
                        ' Catch.
                        If GoToFavoris = True Then
                            If Favoris.Count > 9 Then
                                pnlfavoris.VerticalScroll.Value = GoToFavoris_value
                                pnlfavoris.VerticalScroll.Value = GoToFavoris_value
                            End If
                            GoToFavoris = False
                        End If

                    Catch ex As Exception

                    End Try

                Else

                    '############
                    '## PORTS ##
                    '############

                    If webNB = 5 Then
                        'Réponse getports
                        If webInfos = "NAK" Then
                            ' "NAK" and "noports" are plain-text answers rather than XML: "NAK"
                            ' raises error 1 and "noports" error 0, and both re-enable the request
                            ' button.
                            CreateError(1, "") 'PortForwarding Not Supported.
                            btn_getports.Enabled = True
                            lbl_portsloading.Visible = False
                        ElseIf webInfos = "noports" Then
                            CreateError(0, "") 'Vous n'avez pas de ports ouverts
                            btn_getports.Enabled = True
                            lbl_portsloading.Visible = False
                        Else
                            ' The list is rebuilt with a header item at index 0, which is selected
                            ' so the list shows the header instead of a port.
                            lst_ports.Items.Clear()

                            lst_ports.Items.Add("Liste de mes ports")
                            lst_ports.SelectedIndex = 0

                            Dim xml As XmlDocument = New XmlDocument()
                            ' With XmlResolver set to Nothing, LoadXml does not fetch any external
                            ' DTD or entity the response refers to.
                            xml.XmlResolver = Nothing
                            xml.LoadXml(webInfos)

                            ' PORT elements under the root are read, and only the text of each
                            ' PORTNUMBER child is listed; other children are ignored.
                            Dim entries As XmlNodeList = xml.DocumentElement.GetElementsByTagName("PORT")
                            For Each entry As XmlElement In entries
                                For Each childnode As XmlElement In entry.ChildNodes
                                    If childnode.LocalName = "PORTNUMBER" Then

                                        lst_ports.Items.Add(childnode.InnerText)

                                    End If
                                Next
                            Next
                        End If

                        ' These two lines run for all three outcomes above.
                        lst_ports.Enabled = True
                        lbl_portsloading.Visible = False

                    ElseIf webNB = 7 Then

                        ' Request 7 returns the public IP seen before and after connecting; they
                        ' differ only when traffic now leaves through the tunnel.
                        IPInfos = JsonConvert.DeserializeObject(webInfos, GetType(HttpInfos_IP))

                        ' If the IPs differ, the state becomes 7 and the new address is shown. If
                        ' they are equal, the VPN is ended, and error 10 is raised only while
                        ' VPNState is still non-zero.
                        If IPInfos.OriginalIP <> IPInfos.NewIP Then

                            ChangeState(7)
                            lbl_connected_ip.Text = IPInfos.NewIP

                        Else
                            If VPNState <> 0 Then
                                CreateError(10, "") 'Problème IP : cela vient de chez vous ou changer le protocole de connexion
                            End If

                            EndVPN()
                        End If
                    Else

                        '###################################
                        '## Verification altération FILE ##
                        '###################################

                        If webNB = 2 Then
                            Try
                                ' The request 2 body has three CRLF lines: detail name, server IP
                                ' and a value handed to StartVPN. The IP must pass IsIpValid
                                ' before it is stored in Selectedsvr; a missing line throws and
                                ' reaches the Catch, which gives the same error 7 and EndVPN.
                                Dim AllInfos() As String = Split(webInfos, vbCrLf)
                                If IsIpValid(AllInfos(1)) Then
                                    'Si l'IP n'a pas été altéré
                                    Selectedsvr.IP = AllInfos(1)
                                    Selectedsvr.DetailName = AllInfos(0)

                                    StartVPN(AllInfos(2))

                                Else
                                    'Si l'IP est altéré
                                    CreateError(7, "")
                                    EndVPN()
                                End If
                            Catch ex As Exception
                                CreateError(7, "")
                                EndVPN()
                            End Try

                        End If
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Deserialises the saved "server" value into Selectedsvr, finds the matching panel on the tab
    ''' named by TypeChoice, colours it as selected and switches to that tab; returns False with
    ''' Selectedsvr blanked when nothing matches.
    ''' </summary>
    Public Function SearchServerinList() As Boolean
        Server = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", "")
        ' scroll grows by 50 for each panel passed before the match, taken as a fixed row height;
        ' a match on the fourth panel gives 150.
        Dim scroll As Integer = 0
        Dim found As Boolean = False
        Selectedsvr = JsonConvert.DeserializeObject(Of SelectedSvr_Str)(Server)

        If Selectedsvr.TypeChoice = "Country" Then
            For Each panel As Panel In AllPanels_Country
                ' Country panels match on LongName and on ShortName equal to the saved
                ' Country_ISO; panel.Tag holds the index into Country.Country.
                If Country.Country(CInt(panel.Tag)).LongName = Selectedsvr.LongName And Country.Country(CInt(panel.Tag)).ShortName = Selectedsvr.Country_ISO Then
                    Selectedsvr.OriginID = CInt(panel.Tag)
                    RemoveChoice()
                    panel.BackColor = Color.FromArgb(151, 193, 144)
                    AllLbl_Country(CInt(panel.Tag)).ForeColor = Color.White
                    TabSvrsChoice.TabIndex = 2
                    found = True
                    ' The country tab is scrolled right away, capped at the scrollbar Maximum; the
                    ' favourites and details cases store their offset in flags instead.
                    pnlcountry.VerticalScroll.Value = Math.Min(scroll, pnlcountry.VerticalScroll.Maximum)
                    pnlcountry.VerticalScroll.Value = Math.Min(scroll, pnlcountry.VerticalScroll.Maximum)
                    Exit For
                End If
                If found = False Then
                    scroll = scroll + 50
                End If
            Next
            TabSvrsChoice.SelectedTab = tbcountry
        ElseIf Selectedsvr.TypeChoice = "Favoris" Then

            For Each panel As Panel In AllPanels_Favoris
                ' Favourites match on LongName alone; panel.Tag indexes Favoris.
                If Favoris(CInt(panel.Tag)).LongName = Selectedsvr.LongName Then
                    Selectedsvr.OriginID = CInt(panel.Tag)
                    RemoveChoice()
                    panel.BackColor = Color.FromArgb(151, 193, 144)
                    AllLbl_Favoris(CInt(panel.Tag)).ForeColor = Color.White
                    found = True
                    GoToFavoris = True
                    ' WebResponse reads this offset once the favourites list has been built.
                    GoToFavoris_value = scroll
                    Exit For
                End If
                If found = False Then
                    scroll = scroll + 50
                End If
            Next
            TabSvrsChoice.SelectedTab = tbfavoris
        ElseIf Selectedsvr.TypeChoice = "Details" Then

            For Each panel As Panel In AllPanels_Details
                ' Mid is 1-based, so Mid(ShortName, 1, 2) is the first two characters of the
                ' server's ShortName, compared with Country_ISO; a ShortName "ab12" yields "ab".
                If Svrs.Serveurs(CInt(panel.Tag)).LongName = Selectedsvr.LongName And Mid(Svrs.Serveurs(CInt(panel.Tag)).ShortName, 1, 2) = Selectedsvr.Country_ISO Then
                    Selectedsvr.OriginID = CInt(panel.Tag)
                    RemoveChoice()
                    panel.BackColor = Color.FromArgb(151, 193, 144)
                    AllLbl_Details(CInt(panel.Tag)).ForeColor = Color.White
                    AllNBUsers_Details(CInt(panel.Tag)).ForeColor = Color.White
                    found = True
                    ' GoToDetails and GoToDetails_value are set here; nothing in this file reads
                    ' them.
                    GoToDetails = True
                    GoToDetails_value = scroll
                    Exit For
                End If
                If found = False Then
                    scroll = scroll + 50
                End If
            Next
            TabSvrsChoice.SelectedTab = tbdetails
        End If


        ' With no match every field is blanked and OriginID set to -1, so callers detect "no
        ' selection" through TypeChoice "", and the country tab is shown.
        If found = False Then
            Selectedsvr.Country_ISO = ""
            Selectedsvr.IP = ""
            Selectedsvr.LongName = ""
            Selectedsvr.OriginID = -1
            Selectedsvr.TypeChoice = ""
            TabSvrsChoice.SelectedTab = tbcountry
        End If
        Return found
    End Function
    ''' <summary>
    ''' Uses the same matching rules as SearchServerinList for the given selection but changes
    ''' neither the form nor Selectedsvr. SpecialSelectedsvr has no declared type, so its members
    ''' are resolved at run time.
    ''' </summary>
    Public Function SearchServerinList_Basic(ByVal SpecialSelectedsvr) As Boolean
        Dim found As Boolean = False

        If SpecialSelectedsvr.TypeChoice = "Country" Then
            For Each panel As Panel In AllPanels_Country
                If Country.Country(CInt(panel.Tag)).LongName = SpecialSelectedsvr.LongName And Country.Country(CInt(panel.Tag)).ShortName = SpecialSelectedsvr.Country_ISO Then
                    found = True
                    Exit For
                End If
            Next
        ElseIf SpecialSelectedsvr.TypeChoice = "Favoris" Then

            For Each panel As Panel In AllPanels_Favoris
                If Favoris(CInt(panel.Tag)).LongName = SpecialSelectedsvr.LongName Then
                    found = True
                    Exit For
                End If
            Next
        ElseIf SpecialSelectedsvr.TypeChoice = "Details" Then

            For Each panel As Panel In AllPanels_Details
                If Svrs.Serveurs(CInt(panel.Tag)).LongName = SpecialSelectedsvr.LongName And Mid(Svrs.Serveurs(CInt(panel.Tag)).ShortName, 1, 2) = SpecialSelectedsvr.Country_ISO Then
                    found = True
                    Exit For
                End If
            Next
        End If
        Return found
    End Function
    ''' <summary>
    ''' Enabling auto-connect also turns on auto-login in the registry, the checkbox and AutoLogin;
    ''' disabling it leaves auto-login as it is.
    ''' </summary>
    Private Sub Cbautoconnect_CheckedChanged(sender As Object, e As EventArgs) Handles cbautoconnect.CheckedChanged
        If cbautoconnect.Checked Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "1")
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autoconnect", "1")
            ' Setting cbautologin.Checked raises cbautologin_CheckedChanged, which writes
            ' "autologin" = "1" again.
            cbautologin.Checked = True
            AutoLogin = True
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autoconnect", "0")
        End If
    End Sub
    Private Sub Cbdiscret_CheckedChanged(sender As Object, e As EventArgs) Handles cbdiscret.CheckedChanged
        If cbdiscret.Checked Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "discret", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "discret", "0")
        End If
    End Sub
    Private Sub Cbconfirmclose_CheckedChanged(sender As Object, e As EventArgs) Handles cbconfirmclose.CheckedChanged
        If cbconfirmclose.Checked Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "askclose", "1")
            AskClose = True
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "askclose", "0")
            AskClose = False
        End If
    End Sub
    ''' <summary>
    ''' VerifIP is kept as 1 or 0 to match the stored string.
    ''' </summary>
    Private Sub Cbverifip_CheckedChanged(sender As Object, e As EventArgs) Handles cbverifip.CheckedChanged
        If cbverifip.Checked Then
            VerifIP = 1
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "checkip", "1")
        Else
            VerifIP = 0
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "checkip", "0")
        End If
    End Sub
    ''' <summary>
    ''' UDP and TCP behave as a pair where exactly one stays checked. Clicking UDP while TCP is on
    ''' unchecks TCP, which raises cb_tcp's handler, briefly unchecks UDP and writes "TCP". That
    ''' re-raises this handler, which checks UDP again; then "UDP" is written last. Unchecking a
    ''' checked UDP just sets it back on.
    ''' </summary>
    Private Sub cb_udp_CheckedChanged(sender As Object, e As EventArgs) Handles cb_udp.CheckedChanged
        If cb_tcp.Checked Then
            cb_tcp.Checked = False
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "protocol", "UDP")
        Else
            cb_udp.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Mirror of cb_udp_CheckedChanged for TCP, with the same chain of re-raised events, ending
    ''' with "TCP" written last.
    ''' </summary>
    Private Sub cb_tcp_CheckedChanged(sender As Object, e As EventArgs) Handles cb_tcp.CheckedChanged
        If cb_udp.Checked Then
            cb_udp.Checked = False
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "protocol", "TCP")
        Else
            cb_tcp.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' English and French use the same exclusive pairing as UDP/TCP, saving "en" or "fr" under
    ''' "lang".
    ''' </summary>
    Private Sub cb_langen_CheckedChanged(sender As Object, e As EventArgs) Handles cb_langen.CheckedChanged
        If cb_langfr.Checked Then
            cb_langfr.Checked = False
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "lang", "en")
        Else
            cb_langen.Checked = True
        End If
    End Sub
    Private Sub cb_langfr_CheckedChanged(sender As Object, e As EventArgs) Handles cb_langfr.CheckedChanged
        If cb_langen.Checked Then
            cb_langen.Checked = False
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "lang", "fr")
        Else
            cb_langfr.Checked = True
        End If

    End Sub
    ''' <summary>
    ''' The DNS leak option can only change while VPNState is 0.
    ''' </summary>
    Private Sub cbdnsleak_CheckedChanged(sender As Object, e As EventArgs) Handles cbdnsleak.CheckedChanged
        If DNSLeakReverting Then
            Return
        End If
        If VPNState = 0 Then
            If cbdnsleak.Checked Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "dnsleak", "1")
                DNSLeak = True
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "dnsleak", "0")
                DNSLeak = False
            End If
        Else
            ' Otherwise the message is shown and the box is flipped back while DNSLeakReverting is
            ' set, so the re-raised event leaves the registry and DNSLeak untouched.
            MsgBox("Veuillez svp déconnecter le VPN avant d'effectuer un changement.", MsgBoxStyle.Information, "Erreur")
            DNSLeakReverting = True
            If cbdnsleak.Checked Then
                cbdnsleak.Checked = False
            Else
                cbdnsleak.Checked = True
            End If
            DNSLeakReverting = False
        End If
    End Sub
    ''' <summary>
    ''' When enabling, "winstart" is written before AddtoStart(True); when disabling,
    ''' AddtoStart(False) runs before "0" is written.
    ''' </summary>
    Private Sub cbautostart_CheckedChanged(sender As Object, e As EventArgs) Handles cbautostart.CheckedChanged
        If cbautostart.Checked Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "winstart", "1")
            AddtoStart(True)
        Else
            AddtoStart(False)
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "winstart", "0")
        End If
    End Sub
    Private Sub cbautologin_CheckedChanged(sender As Object, e As EventArgs) Handles cbautologin.CheckedChanged
        If cbautologin.Checked Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "0")
        End If
    End Sub
    ''' <summary>
    ''' Each clickable image and button switches to the hand cursor on MouseHover and back to
    ''' default on MouseLeave. MouseHover fires only after the pointer rests on the control, so the
    ''' hand appears after a short delay.
    ''' </summary>
    Private Sub pb_minimize_MouseLeave(sender As Object, e As EventArgs) Handles pb_minimize.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub pb_close_MouseHover(sender As Object, e As EventArgs) Handles pb_close.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub pb_minimize_MouseHover(sender As Object, e As EventArgs) Handles pb_minimize.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub pb_close_MouseLeave(sender As Object, e As EventArgs) Handles pb_close.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub Btnaddsecure_MouseHover(sender As Object, e As EventArgs) Handles btnaddsecure.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub Btnaddsecure_MouseLeave(sender As Object, e As EventArgs) Handles btnaddsecure.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub Btndelsecure_MouseHover(sender As Object, e As EventArgs) Handles btndelsecure.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub Btndelsecure_MouseLeave(sender As Object, e As EventArgs) Handles btndelsecure.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub Btn_getports_MouseHover(sender As Object, e As EventArgs) Handles btn_getports.MouseHover
        Cursor = Cursors.Hand
    End Sub
    Private Sub Btn_getports_MouseLeave(sender As Object, e As EventArgs) Handles btn_getports.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub Btn_vpn_MouseLeave(sender As Object, e As EventArgs) Handles btn_vpn.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub Btn_vpn_MouseHover(sender As Object, e As EventArgs) Handles btn_vpn.MouseHover
        Cursor = Cursors.Hand
    End Sub

End Class
