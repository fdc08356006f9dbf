' Handles the main window's VPN connect and disconnect cycle, the list of protected programs
' stored in the current user's registry, and assorted window, tray and timer events. Network work
' is handed to HttpRequest objects, each run on its own named thread with a numeric request type
' and a payload string. Worker threads report back through ChangeState, ChangeTrayState,
' CreateError, AddDebug, VerifConnect and EndVPN. Each of these uses InvokeRequired to re-enter on
' the UI thread before touching controls. Shared fields such as VPNState, ManualEndVPN,
' SecurityState and Selectedsvr carry state between these handlers. VPNState is 0 when idle and 1
' once a connection has been started.
Imports System.Threading
Imports System.ServiceProcess
Imports System.Drawing.Text
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Form_Main
    Inherits Form

#Region "Envent-control"
    'Sécuriser
    Private Sub cbsecure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbsecure.CheckedChanged
        ' The flag and its stored copy stay in step on every toggle, including toggles made in
        ' code through EnableSecurity.
        If cbsecure.Checked Then
            SecurityState = True
            Regedit.SaveSecuChoice()
        Else
            SecurityState = False
            Regedit.SaveSecuChoice()
        End If
    End Sub

    'Ajouter Sécurisation
    Private Sub Btnaddsecure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnaddsecure.Click
        Dim OpenFileDialog1 As New OpenFileDialog()
        ' Ten is the ceiling because the registry holds exactly ten numbered slots, secur01 to
        ' secur10.
        If lvsecurity.Items.Count >= 10 Then
            MsgBox(Lang.LangStrings.Maximum_excludes, MsgBoxStyle.Exclamation, "Erreur")
        Else
            Dim Selectedapp = ""
            With OpenFileDialog1
                .Title = "Selectionner un programme"
                .Filter = "Fichiers executables (*.exe)|*.exe|Tous les fichiers (*.*)|*.*"
                .DefaultExt = ""
                .FileName = ""
            End With
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                ' Mid is 1-based while LastIndexOf is 0-based, so adding 2 starts just after the
                ' last separator: for C:\a\b.exe the last backslash is at index 4, and Mid(…, 6)
                ' gives b.exe.
                Selectedapp = Mid(OpenFileDialog1.FileName, (OpenFileDialog1.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 2))
                ' A reserved executable name is refused in the two casings listed.
                If Selectedapp = "britevan.exe" Or Selectedapp = "BriteVan.exe" Then
                    MsgBox("Ce nom de fichier (britevan.exe) est interdit.", MsgBoxStyle.Exclamation, "Erreur")
                    Exit Sub
                End If
                ' Searching is only done when the list has items; duplicates are found by
                ' whole-text match on the main column, because prefix search and sub-item search
                ' are both off.
                If lvsecurity.Items.Count > 0 Then
                    If Not lvsecurity.FindItemWithText(Selectedapp, False, 0, False) Is Nothing Then
                        MsgBox("Ce programme est déjà présent.", MsgBoxStyle.Exclamation, "Erreur")
                        Exit Sub
                    End If
                End If

                'Faire le stockage dans la BDD pour les futures démarages.
                For i = 1 To 10
                    Dim nbr As String
                    ' The slot suffix is always two digits, so i = 3 gives "03" and i = 10 gives
                    ' "10".
                    If i = 10 Then
                        nbr = 10
                    Else
                        nbr = "0" & i
                    End If
                    ' The default "a" is returned for a slot that does not exist yet, so only
                    ' slots already present and holding an empty string count as free.
                    If Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur" & nbr, "a") = "" Then
                        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur" & nbr, Selectedapp)
                        ' Forcing i to 10 makes Next step it past the bound, which ends the loop
                        ' after the first free slot is filled.
                        i = 10  'On sort
                    End If
                Next
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur", "")
                lvsecurity.Items.Add(Selectedapp)

            End If
        End If

    End Sub

    'Supprimer Sécurisation
    Private Sub Btndelsecure_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btndelsecure.Click
        ' Only the first selected item is removed, even when several are selected.
        If lvsecurity.SelectedItems.Count <> 0 Then

            'On supprime les infos de la BDD au préalable
            For i = 1 To 10
                Dim nbr As String
                If i = 10 Then
                    nbr = 10
                Else
                    nbr = "0" & i
                End If
                ' Every slot whose value matches the selected name is cleared, not only the first.
                ' A missing slot reads as "" and never matches a non-empty name.
                If Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur" & nbr, "") = lvsecurity.SelectedItems(0).Text Then
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur" & nbr, "")
                End If
            Next

            'Ensuite on supprime l'entrée de la liste
            lvsecurity.SelectedItems(0).Remove()
        Else
            MsgBox("Veuillez selectionner un programme dans la liste ci-contre.", MsgBoxStyle.Exclamation, "Erreur")
        End If
    End Sub
    Private Sub Btn_getports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_getports.Click
        ' The button stays disabled and the loading label visible until code elsewhere changes
        ' them back. Request type 5 receives the account credentials joined by a semicolon.
        btn_getports.Enabled = False
        lbl_portsloading.Visible = True
        Dim web = New HttpRequest(5, Account.Username & ";" & Account.Password, Me)
        Dim thRequest3 As New Thread(AddressOf web.Request)
        thRequest3.Name = "thWebRequestGetPort"
        thRequest3.Start()
    End Sub
#End Region

#Region "Fonction-de-Connexion"

    'Fonction de connexion au VPN
    Private Sub Btn_vpn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_vpn.Click
        ConnectVPN()
    End Sub
    ''' <summary>
    ''' The same button both connects and disconnects: VPNState 0 starts a new connection, and any
    ''' other value ends the current one as a manual stop. The reconnect timer also calls this
    ''' method.
    ''' </summary>
    Public Sub ConnectVPN()
        'Choix du serveur
        If Selectedsvr.LongName = "" Or Selectedsvr.OriginID = -1 Then
            MsgBox("Veuillez svp choisir un serveur en cliquant sur le nom du serveur choisi.", MsgBoxStyle.Exclamation, "Erreur")
            Exit Sub
        End If

        ' Setting VPNState to 1 right away means a second click during setup takes the disconnect
        ' branch instead of starting a second connection.
        If VPNState = 0 Then
            If Selectedsvr.OriginID <> -1 Then
                ' Clearing ManualEndVPN means a later EndVPN that is not user-driven will schedule
                ' an automatic reconnect.
                ManualEndVPN = False
                'Connexion
                VPNState = 1
                btn_vpn.Enabled = False
                ChangeTrayformState("DuringConnect")

                'Form principale
                pnlbigstate.BackColor = Color.FromArgb(226, 209, 169)
                lbl_bigstate.ForeColor = Color.White
                lbl_bigstate.Text = Lang.LangStrings.ConnectionDuring
                pb_bigstate.Image = My.Resources.refrech
                pb_actualsvr.Image = My.Resources.ResourceManager.GetObject(Selectedsvr.Country_ISO & "_big")
                pb_actualsvr2.Image = My.Resources.ResourceManager.GetObject(Selectedsvr.Country_ISO & "_big")
                pb_close.Image = My.Resources.close
                pb_minimize.Image = My.Resources.minimize
                lbl_actualsvr.Text = Selectedsvr.LongName
                lbl_actualsvr2.Text = Selectedsvr.LongName
                TabSvrsChoice.Hide()

                'ChangeLast
                If FrmSystray.lbl_serv1.Text <> Selectedsvr.LongName Then   'Si c'était pas le dernier
                    ' The previous server is copied into "last" before "server" is overwritten,
                    ' and only when the first entry shown in the tray form differs from the new
                    ' choice. This keeps a reconnect to the same server from replacing the
                    ' previous one.
                    Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", ""))   'On sauvegarde l'ancien serveur
                End If
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", JsonConvert.SerializeObject(Selectedsvr))  'On sauvegarde le nouveau serveur

                btn_vpn.BackColor = Color.FromArgb(224, 224, 224)
                btn_vpn.Text = Lang.LangStrings.Pleasewait
                FrmSystray.btn_vpn.BackColor = Color.FromArgb(224, 224, 224)
                FrmSystray.btn_vpn.Text = Lang.LangStrings.Pleasewait
                FrmSystray.btn_vpn.Visible = False

                ChangeLastServer()

                ' Request type 2 receives the selected server as JSON, a CRLF, then "UDP" or "TCP"
                ' from the protocol radio buttons.
                If cb_udp.Checked Then
                    web = New HttpRequest(2, JsonConvert.SerializeObject(Selectedsvr) & vbCrLf & "UDP", Me)
                Else
                    web = New HttpRequest(2, JsonConvert.SerializeObject(Selectedsvr) & vbCrLf & "TCP", Me)
                End If
                ' web and thRequest2 are form fields here, unlike the local variables in other
                ' handlers, so the current request and its thread stay reachable after this method
                ' returns.
                thRequest2 = New Thread(AddressOf web.Request)
                thRequest2.Name = "thWebRequestGetServerAdr"
                thRequest2.Start()
            End If
        Else
            'Termination de la connexion
            ManualEndVPN = True
            EndVPN()
        End If
    End Sub

    'Activer la sécurité système
    Sub EnableSecurity()
        ' Toggles the flag and mirrors it into the checkbox. When the checked state really
        ' changes, cbsecure_CheckedChanged also runs and stores the same value.
        If SecurityState Then
            SecurityState = False
            cbsecure.Checked = False
        Else
            SecurityState = True
            cbsecure.Checked = True
        End If
        SaveSecuChoice()
    End Sub

    Private Delegate Sub EndVPNCallback()
    Public Sub EndVPN()
        ' Worker threads can call this; Invoke re-runs it synchronously on the UI thread.
        If Me.InvokeRequired Then
            Dim d As New EndVPNCallback(AddressOf EndVPN)
            Me.Invoke(d)
        Else
            'Arrêter service
            tmwaittoconnect.Enabled = False
            ' Exceptions from stopping the service or the tunnel are swallowed, so the UI reset
            ' below always runs even when nothing was running.
            Try
                StopService()
                OpenVPN.StopVPN()
            Catch ex As Exception
            End Try

            'Tray
            ChangeTrayformState("Disconnected")

            'Form principale
            pnlbigstate.BackColor = Color.FromArgb(230, 230, 230)
            lbl_bigstate.ForeColor = Color.FromArgb(114, 118, 127)
            lbl_bigstate.Text = Lang.LangStrings.Dontconnected
            pb_bigstate.Image = My.Resources.warning
            TabSvrsChoice.Show()
            pnl_active.Visible = False
            lbl_state.Visible = True
            Icon = My.Resources.icondown
            ChangeTrayState(1)
            ' VPNState goes back to 0 here, so the next ConnectVPN call starts a fresh connection.
            VPNState = 0
            btn_vpn.BackColor = Color.FromArgb(151, 193, 144)
            btn_vpn.Text = Lang.LangStrings.Connecting
            btn_vpn.Enabled = True
            FrmSystray.btn_vpn.BackColor = Color.FromArgb(151, 193, 144)
            FrmSystray.btn_vpn.Text = Lang.LangStrings.Connecting
            FrmSystray.btn_vpn.Visible = False
            tm_connected.Enabled = False
            ' Resetting Watch restarts the connected-time counter shown by Tm_connected_Tick.
            Watch = 0
            pb_close.Image = My.Resources.close2
            pb_minimize.Image = My.Resources.minimize2
            lbl_connected_time.Text = "00:00:00"
            lbl_connected_ip.ForeColor = Color.FromArgb(64, 64, 64)
            DoFlushDNS()

            ' ManualEndVPN is false only when the connection dropped without a user stop or a
            ' reported error. In that case protection is re-applied if enabled, and
            ' tmwaittoconnect is armed to call ConnectVPN once.
            If ManualEndVPN = False Then
                'Recommencer la connexion
                If SecurityState Then
                    SecurityDecoF()
                End If
                AddDebug("Reconnexion totale ..." & vbCrLf)
                ChangeState(8)

                ChangeTrayformState("DuringConnect")
                tmwaittoconnect.Enabled = True

                pnlbigstate.BackColor = Color.FromArgb(226, 209, 169)
                lbl_bigstate.ForeColor = Color.White
                lbl_bigstate.Text = Lang.LangStrings.Waitreconnect2
                btn_vpn.BackColor = Color.FromArgb(224, 224, 224)
                btn_vpn.Text = Lang.LangStrings.Pleasewait
                pb_bigstate.Image = My.Resources.refrech
                btn_vpn.Enabled = False
                FrmSystray.btn_vpn.BackColor = Color.FromArgb(224, 224, 224)
                FrmSystray.btn_vpn.Text = Lang.LangStrings.Pleasewait
            ElseIf DNSLeak Then
                RestoreDNS()
            End If
        End If
    End Sub

    'Changer la notification de state
    Private Delegate Sub ChangeTrayStateCallback(ByVal StateNB As Integer)
    Public Sub ChangeTrayState(ByVal StateNB As Integer)
        If Me.InvokeRequired Then
            Dim d As New ChangeTrayStateCallback(AddressOf ChangeTrayState)
            Me.Invoke(d, New Object() {StateNB})
        Else
            ' 1 is disconnected, 2 is waiting and 3 is connected; any other number changes
            ' nothing.
            If StateNB = 1 Then
                'Déconnecter
                ntfyicon.Icon = My.Resources.icondown
                Icon = My.Resources.icondown
            ElseIf StateNB = 2 Then
                'En attente
                ntfyicon.Icon = My.Resources.iconup
                Icon = My.Resources.iconup
            ElseIf StateNB = 3 Then
                'Connecté
                ntfyicon.Icon = My.Resources.iconok
                Icon = My.Resources.iconok
                With ntfyicon
                    .BalloonTipIcon = ToolTipIcon.Info
                    .BalloonTipText = Lang.LangStrings.NowConnected
                    .BalloonTipTitle = Lang.LangStrings.FinishConnected
                    ' The balloon shows for 3000 ms, and only while the tray form is hidden.
                    If FrmSystray.Visible = False Then
                        ntfyicon.ShowBalloonTip(3000)   'Show BalloonTip
                    End If
                End With
            End If
        End If
    End Sub

    'Activer la sécurisation de votre poste 
    Private Delegate Sub SecurityDecoCallback()
    Public Sub SecurityDecoF()
        If Me.InvokeRequired Then
            Dim d As New SecurityDecoCallback(AddressOf SecurityDecoF)
            Me.Invoke(d)
        Else
            ' A new SecurityDeco is created on each call, and only while the security option is
            ' on.
            If SecurityState Then
                Dim Deco As New SecurityDeco
                Deco.ActiveSecu()
            End If
        End If
    End Sub

    'ChangeState (in TextBox + Tray + FrmUI)
    Private Delegate Sub ChangeStateCallback(ByVal StateNB As Integer)
    Public Sub ChangeState(ByVal StateNB As Integer)
        If Me.InvokeRequired Then
            Dim d As New ChangeStateCallback(AddressOf ChangeState)
            Me.Invoke(d, New Object() {StateNB})
        Else
            ' Steps 1 to 6 only update the status text and tray; 3 also re-enables the button as a
            ' disconnect button; 7 is the connected state; 8 is the waiting-to-reconnect text.
            ' Other numbers are ignored.
            If StateNB = 1 Then
                'Attente
                ChangeTrayState(2)
                Icon = My.Resources.iconup

                'Form principale
                lbl_state.Text = Lang.LangStrings.State_StartingService
                lbl_state.Visible = True
            ElseIf StateNB = 2 Then
                'Service lancé
                'Form principale
                lbl_state.Text = Lang.LangStrings.State_ConnectService
            ElseIf StateNB = 3 Then
                'OpenVPN Lancé
                'Form principale
                lbl_state.Text = Lang.LangStrings.State_StartOpenvpn
                btn_vpn.BackColor = Color.FromArgb(70, 118, 163)
                btn_vpn.Text = Lang.LangStrings.DisconnectVPN
                btn_vpn.Enabled = True
                FrmSystray.btn_vpn.BackColor = Color.FromArgb(70, 118, 163)
                FrmSystray.btn_vpn.Text = Lang.LangStrings.DisconnectVPN
                FrmSystray.btn_vpn.Visible = True
            ElseIf StateNB = 4 Then
                'Reception du serveur 
                'Form principale
                lbl_state.Text = Lang.LangStrings.State_ConnectedVPNServer
            ElseIf StateNB = 5 Then
                'Chargement conf
                'Form principale
                lbl_state.Text = Lang.LangStrings.State_configureload
            ElseIf StateNB = 6 Then
                'Securisation DNS Windows
                'Form principale
                lbl_state.Text = Lang.LangStrings.State_verif
            ElseIf StateNB = 7 Then

                'Form principale
                ChangeTrayformState("Connected")
                ' Reaching step 7 starts tm_connected, which counts up Watch once per tick.
                lbl_state.Text = Lang.LangStrings.Connected
                pnlbigstate.BackColor = Color.FromArgb(131, 186, 109)
                lbl_bigstate.Text = Lang.LangStrings.Connected
                pb_bigstate.Image = My.Resources.secured
                ntfyicon.Icon = My.Resources.iconok
                Icon = My.Resources.iconok
                ChangeTrayState(3)
                pnl_active.Visible = True
                lbl_connected_longcountry.Text = Selectedsvr.DetailName
                lbl_state.Visible = False
                tm_connected.Enabled = True
            ElseIf StateNB = 8 Then
                lbl_state.Text = Lang.LangStrings.WaitReconnect
            End If
        End If
    End Sub

    Private Sub StartVPN(ByVal Protocol As String)
        ' A new tunnel object is created on each start, using the selected server's IP and the
        ' given protocol string, and its start routine runs on the thOpenVPN thread.
        OpenVPN = New OpenVPN(Me)
        OpenVPN.SrvIP = Selectedsvr.IP
        OpenVPN.protocol = Protocol
        thOpenVPN = New Thread(AddressOf OpenVPN.StartOpenVPN)
        thOpenVPN.Name = "thOpenVPN"
        thOpenVPN.Start()
    End Sub

    'Création d'une erreur
    Private Delegate Sub CreateErrorCallback(ByVal ErrorNB As Integer, AddInfos As String)
    Public Sub CreateError(ByVal ErrorNB As Integer, Optional AddInfos As String = "")
        If Me.InvokeRequired Then
            Dim d As New CreateErrorCallback(AddressOf CreateError)
            Me.Invoke(d, New Object() {ErrorNB, AddInfos})
        Else
            ' Marking the end as manual stops the next EndVPN call from scheduling an automatic
            ' reconnect after an error.
            ManualEndVPN = True
            Form_Error.Show()
            Form_Error.ShowError(ErrorNB)
        End If
    End Sub

    'Debug
    Private Delegate Sub AddDebugCallback(ByVal Debugtxt As String)
    Public Sub AddDebug(ByVal Debugtxt As String)
        If Me.InvokeRequired Then
            Dim d As New AddDebugCallback(AddressOf AddDebug)
            Me.Invoke(d, New Object() {Debugtxt})
        Else
            ' Appends as given, so callers supply their own line breaks.
            FDebug.txtdebug.AppendText(Debugtxt)
        End If
    End Sub

    'Verif
    Private Delegate Sub VerifConnectCallback()
    Public Sub VerifConnect()
        If Me.InvokeRequired Then
            Dim d As New VerifConnectCallback(AddressOf VerifConnect)
            Me.Invoke(d)
        Else
            ' After the tunnel is up, the DNS cache is flushed and, if enabled, the DNS-leak step
            ' runs.
            DoFlushDNS()
            If DNSLeak Then DoDNSLeak()
            ' With IP checking on (VerifIP = 1), the check is deferred to timwaitverif, which
            ' sends request 7 once. Otherwise the original IP is shown in red and the connected
            ' state is set at once.
            If VerifIP = 1 Then
                timwaitverif.Enabled = True
            Else
                lbl_connected_ip.ForeColor = Color.Red
                lbl_connected_ip.Text = IPInfos.OriginalIP
                ChangeState(7)
            End If
        End If
    End Sub
#End Region

#Region "Form_Main"
    ''' <summary>
    ''' Clears the highlight of the previously selected server row, whichever tab it came from.
    ''' OriginID indexes the panel and label arrays of that tab, and -1 means no selection.
    ''' </summary>
    Sub RemoveChoice()
        'Rétablir l'ancien
        If Selectedsvr.OriginID <> -1 Then
            If Selectedsvr.TypeChoice = "Country" Then
                'Remove Country
                AllPanels_Country(Selectedsvr.OriginID).BackColor = Color.FromArgb(255, 255, 255)
                AllLbl_Country(Selectedsvr.OriginID).ForeColor = Color.Black
            ElseIf Selectedsvr.TypeChoice = "Favoris" Then
                'Remove Favoris
                AllPanels_Favoris(Selectedsvr.OriginID).BackColor = Color.FromArgb(255, 255, 255)
                AllLbl_Favoris(Selectedsvr.OriginID).ForeColor = Color.Black
            ElseIf Selectedsvr.TypeChoice = "Details" Then
                'Remove Details
                AllPanels_Details(Selectedsvr.OriginID).BackColor = Color.FromArgb(255, 255, 255)
                AllLbl_Details(Selectedsvr.OriginID).ForeColor = Color.Black
                AllNBUsers_Details(Selectedsvr.OriginID).ForeColor = Color.FromArgb(192, 192, 192)
            End If
        End If
    End Sub

    'Chargement
    Private Sub Form_Main_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Icon = My.Resources.icondown
        AppPath = Application.StartupPath
        ' Takes the parent of the startup folder and adds a trailing backslash, so C:\App\bin
        ' becomes C:\App\.
        AppPath = AppPath.Substring(0, AppPath.LastIndexOf(IO.Path.DirectorySeparatorChar)) & "\"

        ' Form_Login.Infos holds saved settings by position; each index below maps to one option.
        AutoLogin = Form_Login.Infos(1).ToString
        AutoConnect = Form_Login.Infos(2).ToString

        VerifIP = Form_Login.Infos(5)   'Verif IP
        Server = Form_Login.Infos(7)    'Server Choice
        If VerifIP = 1 Then cbverifip.Checked = True
        ' Auto-connect forces auto-login on as well, since connecting needs a logged-in session.
        If AutoConnect = 1 Then
            cbautoconnect.Checked = True
            AutoLogin = 1
        End If
        If AutoLogin = 1 Then cbautologin.Checked = True
        If Form_Login.Infos(7) = 1 Then cbautostart.Checked = True
        If Form_Login.Infos(8) = "1" Then cbdiscret.Checked = True  'Mode Discret
        If Form_Login.Infos(11) = "1" Then
            cbconfirmclose.Checked = True    'Confirm close
            AskClose = True
        End If

        'Information du membre
        lbl_validity.Text = Account.ValidityDate
        lbl_username.Text = Account.Username

        'Sécurisation Windows
        If Form_Login.Infos(12) = "1" Then
            SecurityState = True
            cbsecure.Checked = True
        End If

        If getLang() = "en" Then
            cb_langen.Checked = True
        Else
            cb_langfr.Checked = True
        End If

        'MàJ
        If MustUpdated Then
            MainTab.IsWarning = True
            If getLang() = "en" Then
                lbl_update.Text = "You can update the VPN software. Actual version: 5.2"
                lbl_update_lastver.Text = "Last version: " & LastVersion
            Else
                lbl_update.Text = "Vous pouvez mettre à jour le logiciel BriteVan. Version installée: 5.2"
                lbl_update_lastver.Text = "Dernière version: " & LastVersion
            End If
            pnl_update.Visible = True
        Else
            If getLang() = "en" Then
                lbl_update.Text = "You have already last version of BriteVan. Version: 5.2"
            Else
                lbl_update.Text = "Vous avez déjà la dernière version. Version: 5.2"
            End If
        End If

        'Precedent Fermeture
        If Form_Login.Infos(13) = "1" Then
            cbdnsleak.Checked = True    'DNS Leak
        Else
            DNSLeak = False
            cbdnsleak.Checked = False    'DNS Leak
        End If

        'FrmSystray
        FrmSystray = New Form_Systray

        ' Any stored value other than "UDP" falls back to TCP.
        If Form_Login.Infos(14) = "UDP" Then
            cb_udp.Checked = True
        Else
            cb_tcp.Checked = True
        End If

        'Ajouter padding security ListView
        Dim imgs As New ImageList
        ' A 1×30 image list is attached only to make each list row 30 pixels tall.
        imgs.ImageSize = New Size(1, 30)
        lvsecurity.SmallImageList = imgs
        lvsecurity.Columns(0).Width = 800
    End Sub
    Private Sub Form_Main_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' In discreet mode the window hides right away and stays reachable from the tray icon.
        If Form_Login.Infos(8) = 1 Then Me.Visible = False  'On cache

        'Chargement de la liste
        Dim web = New HttpRequest(4, "", Me)
        Dim thRequest As New Thread(AddressOf web.Request)
        thRequest.Name = "thWebRequestGetSvrs"
        thRequest.Start()
    End Sub
    Private Sub Form_Main_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The normal close is always cancelled. The process is instead ended with End after
        ' confirmation, so closing never just hides or disposes this form.
        e.Cancel = True
        If AskClose = True Then
            Dim MsgClose = MessageBox.Show(Lang.LangStrings.Confirm_close, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Answering No keeps the application running and the window visible.
            If MsgClose = DialogResult.No Then
                Me.Visible = True
                Exit Sub
            End If
        End If

        'On coupe le service
        StopService()
        Try
            ' The tray icon is hidden and disposed before the process ends, so it does not stay
            ' behind in the notification area; failures are ignored.
            ntfyicon.Visible = False
            ntfyicon.Dispose()
        Catch ex As Exception
        End Try
        End
    End Sub

    Private Sub Form_Main_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        'Reduire-systray
        If WindowState = FormWindowState.Minimized Then
            Me.Visible = False
        End If
    End Sub

    Private Sub Timwaitverif_Tick(sender As Object, e As EventArgs) Handles timwaitverif.Tick
        ' Sends request 7 on its own thread, then disables the timer so the check happens once per
        ' arming.
        Dim web = New HttpRequest(7, "", Me)
        Dim thRequest7 As New Thread(AddressOf web.Request)
        thRequest7.Name = "thWebRequestVerifConnect"
        thRequest7.Start()
        timwaitverif.Enabled = False
    End Sub

    Private Sub BtnShowDebug_Click(sender As Object, e As EventArgs) Handles BtnShowDebug.Click
        FDebug.Show()
        FDebug.BringToFront()
    End Sub

    Private Sub Tm_connected_Tick(sender As Object, e As EventArgs) Handles tm_connected.Tick
        ' Watch counts elapsed seconds; for example, 3725 is shown as 01:02:05.
        Dim t As TimeSpan = TimeSpan.FromSeconds(Watch)
        lbl_connected_time.Text = t.Hours.ToString.PadLeft(2, "0") & ":" & t.Minutes.ToString.PadLeft(2, "0") & ":" & t.Seconds.ToString.PadLeft(2, "0")
        Watch += 1
    End Sub

    Private Sub btn_goaccount_Click(sender As Object, e As EventArgs) Handles btn_goaccount.Click
        OpenWebsite("https://www.securetunnel.example/panel/")
    End Sub

    Private Sub btn_support_Click(sender As Object, e As EventArgs) Handles btn_support.Click
        OpenWebsite("https://www.securetunnel.example/nous-contacter/")
    End Sub

    Private Sub btn_goport_Click(sender As Object, e As EventArgs) Handles btn_goport.Click
        OpenWebsite("https://www.securetunnel.example/panel/ports.php")
    End Sub

    ''' <summary>
    ''' One-shot reconnect: ConnectVPN runs, then the timer is disabled until EndVPN arms it again.
    ''' </summary>
    Private Sub tmwaittoconnect_Tick(sender As Object, e As EventArgs) Handles tmwaittoconnect.Tick
        'Relancer la connexion
        ConnectVPN()
        tmwaittoconnect.Enabled = False
    End Sub

    Private Sub pb_minimize_Click(sender As Object, e As EventArgs) Handles pb_minimize.Click
        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub pb_close_Click(sender As Object, e As EventArgs) Handles pb_close.Click
        Me.Close()
    End Sub

    Private Sub pnl_topbar_MouseMove(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseMove, pnlbigstate.MouseMove
        ' MouseDownX/Y are the press point relative to the panel. Since the panel moves with the
        ' form, adding the pointer's offset from that point to the form location drags the window.
        If IsFormBeingDragged Then
            Dim mousePos As Point
            mousePos = New Point()
            mousePos.X = Location.X + (e.X - MouseDownX)
            mousePos.Y = Location.Y + (e.Y - MouseDownY)
            Me.Location = mousePos
        End If
    End Sub

    Private Sub pnl_topbar_MouseUp(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseUp, pnlbigstate.MouseUp
        ' Only the left button ends a drag, matching the left-button check that starts it.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub

    Private Sub pnl_topbar_MouseDown(sender As Object, e As MouseEventArgs) Handles pnl_header.MouseDown, pnlbigstate.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub ntfyicon_Click(sender As Object, e As MouseEventArgs) Handles ntfyicon.MouseClick
        Try
            ' Tray clicks are ignored while the login form is visible. Left click restores the
            ' main window and right click toggles the tray form; any exception is swallowed.
            If Form_Login.Visible = False Then
                If e.Button = Windows.Forms.MouseButtons.Left Then
                    'Relancer Notify
                    Me.Show()
                    Me.BringToFront()
                    WindowState = FormWindowState.Normal
                ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
                    'FrmSystray
                    If FrmSystray.Visible Then
                        FrmSystray.Hide()
                    Else
                        FrmSystray.Visible = True
                        FrmSystray.BringToFront()
                        FrmSystray.WindowState = FormWindowState.Normal
                        FrmSystray.Activate()
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub TabSvrsChoice_SelectedIndexChanged(sender As Object, e As EventArgs) Handles TabSvrsChoice.SelectedIndexChanged
        ' The details tab scroll position is applied only once after GoToDetails is set, clamped
        ' to the panel's current maximum. The value is written twice in a row.
        If GoToDetails And TabSvrsChoice.SelectedTab.Name = "tbdetails" Then
            pnldetails.VerticalScroll.Value = Math.Min(GoToDetails_value, pnldetails.VerticalScroll.Maximum)
            pnldetails.VerticalScroll.Value = Math.Min(GoToDetails_value, pnldetails.VerticalScroll.Maximum)
            GoToDetails = False
        End If
    End Sub

    Private Sub lbl_gogeoip_MouseEnter(sender As Object, e As EventArgs) Handles lbl_gogeoip.MouseEnter
        ' Shows a hand cursor over the label so it reads as a link.
        Cursor = Cursors.Hand
    End Sub

    Private Sub lbl_gogeoip_MouseLeave(sender As Object, e As EventArgs) Handles lbl_gogeoip.MouseLeave
        Cursor = Cursors.Default
    End Sub
    Private Sub lbl_gogeoip_Click(sender As Object, e As EventArgs) Handles lbl_gogeoip.Click
        OpenWebsite("https://www.securetunnel.example/situation-geographique/")
    End Sub

    Private Sub btn_gosubscription_Click(sender As Object, e As EventArgs) Handles btn_gosubscription.Click
        OpenWebsite("https://www.securetunnel.example/panel/abonnement.php")
    End Sub


    Private Sub Btn_loadservice_Click(sender As Object, e As EventArgs) Handles btn_loadservice.Click
        ' Repair_Service runs on the UI thread, so the window waits until it returns. The button
        ' is disabled and the progress panel shown until then, and a False result reports the
        ' service as not found.
        btn_loadservice.Enabled = False
        btn_loadservice.ForeColor = Color.White
        pnl_loadservice.Visible = True
        If Repair_Service() = False Then
            MsgBox(Lang.LangStrings.Service_notfound, MsgBoxStyle.Exclamation, "Erreur")
        Else
            MsgBox(Lang.LangStrings.Procedure_ok, MsgBoxStyle.Information, "Fin")
        End If
        pnl_loadservice.Visible = False
        btn_loadservice.Enabled = True
    End Sub
#End Region
End Class
