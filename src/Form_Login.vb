Imports System.Threading
Imports System.Timers
Imports Microsoft.Win32
Imports Newtonsoft.Json
Imports System.Xml
''' <summary>
''' Login window: it loads the saved options and credentials, sends the login request on a worker
''' thread and, after a successful login, a second request whose result opens Form_Main.
''' </summary>
Public Class Form_Login
    ''' <summary>
    ''' Set by a left press on either side panel and cleared by a left release; MouseDownX and
    ''' MouseDownY keep the press point in panel coordinates for the drag in MouseMove.
    ''' </summary>
    Dim IsFormBeingDragged As Boolean = False
    Dim MouseDownX As Integer
    Dim MouseDownY As Integer
    Friend WithEvents FadeIn As System.Timers.Timer = New System.Timers.Timer
    ''' <summary>
    ''' These delegates let LoginResponse and IPResponse call themselves again through Invoke when
    ''' they are reached from a worker thread.
    ''' </summary>
    Public Delegate Sub IPResponseCallback()
    Public Delegate Sub LoginResponseCallback()
    ''' <summary>
    ''' request carries the login call (kind 1) and request2 the follow-up call (kind 3);
    ''' LoginResponse and IPResponse read requestResult from them.
    ''' </summary>
    Shared request As HttpRequest
    Shared request2 As HttpRequest
    Dim thRequest As Thread
    Dim threquest2 As Thread
    Dim Faitliste As Thread
    ''' <summary>
    ''' Filled by Regedit.GetStartOptions in Load. Index 1 drives automatic login, 3 and 4 fill the
    ''' username and password boxes, 7 turns on the scheduled-task check, and 8 keeps the form
    ''' hidden.
    ''' </summary>
    Public Infos() As String
    ''' <summary>
    ''' Set when the process is started with /boot; Shown then hides the form again, because Load
    ''' runs before the form is first displayed.
    ''' </summary>
    Dim Boot As Boolean = False
    Public XmlDoc As New XmlDocument()
    Public AccountState As Boolean
    Sub New()
        ' The UI culture is set before InitializeComponent so that the form's resources load in
        ' the stored language.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Regedit.getLang())
        InitializeComponent()

    End Sub

    Private Sub Form_Login_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Shown runs after Load, so Infos is already filled. Automatic login goes through the
        ' button, so the same length checks apply as for a manual click.
        If Infos(1) = 1 Then
            RBAutomatic.Checked = True
            btnconnect.PerformClick()
        End If
        If Infos(8) = 1 Or Boot Then
            Me.Visible = False
        End If
    End Sub

    Private Sub Button_Login_Click(sender As Object, e As EventArgs) Handles btnconnect.Click
        ' Both fields need at least 4 characters; shorter input does nothing and shows no message.
        ' The button stays disabled and hidden until a response handler shows it again.
        If txtlogin.Text.Length >= 4 And txtpass.Text.Length >= 4 Then
            If RBAutomatic.Checked = True Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "1")
                Infos(1) = 1
            End If
            btnconnect.Enabled = False
            btnconnect.Visible = False
            Login()
        End If
    End Sub

    Private Sub Form_Login_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The argument check is case-insensitive, so /BOOT also counts.
        For Each e1 As String In Environment.GetCommandLineArgs()
            If e1.ToLower = "/boot" Then
                Boot = True
                Me.Visible = False
            End If
        Next
        If Me.Visible = True Then
            Me.TopMost = True
            Me.Focus()
            Me.TopMost = False
        End If
        Lang.setLang(Regedit.getLang())
        If Regedit.getLang = "en" Then
            txtlogin.Watermark = "Username"
            txtpass.Watermark = "Password"
        Else
            txtlogin.Watermark = "Nom d'utilisateur"
            txtpass.Watermark = "Mot de passe"
        End If
        StopService()
        ' Registry.GetValue gives Nothing when the key is missing and "" when only the value is
        ' missing; in VB both compare equal to "", so either case writes the default settings
        ' first.
        If Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "") = "" Then
            Regedit.SetNewRegedit()
        End If
        Infos = Regedit.GetStartOptions()
        txtlogin.Text = Infos(3)
        Try
            ' The stored password is Base64 of DPAPI data in CurrentUser scope, so only the same
            ' Windows user on the same machine can decrypt it.
            txtpass.Text = System.Text.Encoding.UTF8.GetString(System.Security.Cryptography.ProtectedData.Unprotect(Convert.FromBase64String(Infos(4)), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser))
        Catch ex As Exception
            ' Empty, or saved in plain text by an earlier version.
            txtpass.Text = Infos(4)
        End Try
        ' When the start-up option is on, schtasks is asked for the task, and AddtoStart(True)
        ' runs if the task name is missing from its output.
        If Infos(7) = 1 Then
            Dim xproc As New Process
            With xproc.StartInfo
                .Arguments = "/QUERY /TN BriteVan"
                .FileName = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\schtasks.exe"
                .UseShellExecute = False
                .RedirectStandardOutput = True
                .CreateNoWindow = True
                .RedirectStandardError = True
                .RedirectStandardInput = True
            End With
            xproc.Start()

            ' Standard output is read to the end before WaitForExit, so the child process cannot
            ' block on a full output pipe while this thread waits for it.
            If Not xproc.StandardOutput.ReadToEnd().Contains("BriteVan") Then
                AddtoStart(True)
            End If
            xproc.WaitForExit()
            xproc.Dispose()
        End If
        InitOptions()
        txtlogin.WatermarkColor = Color.FromArgb(147, 147, 147)
        txtpass.WatermarkColor = Color.FromArgb(147, 147, 147)
        GetPrimaryNic()
    End Sub

    Private Sub Login()

        If txtlogin.Text <> "" And txtpass.Text <> "" Then
            ' Username and password go to the request as one string, joined by a semicolon.
            Dim Extra_Param As String = txtlogin.Text & ";" & txtpass.Text
            request = New HttpRequest(1, Extra_Param, Me)
            ' The request runs on its own thread so the UI stays responsive; the response handlers
            ' below marshal back to the UI thread.
            thRequest = New Thread(AddressOf request.Request)
            thRequest.Name = "thWebRequest"
            thRequest.Start()
        End If
    End Sub
    Private Sub lbl_link_lostpass_Click(sender As Object, e As EventArgs) Handles lbl_link_lostpass.Click
        OpenWebsite("https://vpn-provider.example/panel/lostpass.php")
    End Sub
    ''' <summary>
    ''' Handles the follow-up call. Either error string shows error 9, and JSON that fails to parse
    ''' shows error 10; otherwise IPInfos is filled, Form_Main opens and the login form hides.
    ''' </summary>
    Public Sub IPResponse()
        If InvokeRequired Then
            Dim d As New IPResponseCallback(AddressOf IPResponse)
            Invoke(d)
        Else
            Try
                If request2.requestResult = "error_connect" Or request2.requestResult = "error_unknow" Then
                    Form_Error.Show()
                    Form_Error.ShowError(9)
                    btnconnect.Visible = True
                Else
                    IPInfos = JsonConvert.DeserializeObject(request2.requestResult, GetType(HttpInfos_IP))
                    Application.DoEvents()
                    Form_Main.Show()
                    Me.Hide()
                End If
            Catch ex As Exception
                Form_Error.Show()
                Form_Error.ShowError(10)
                btnconnect.Visible = True
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Handles the login call. The two error strings show error 9, a parsed reply with result "ok"
    ''' goes on to the follow-up call, and any other parsed reply shows error 1 or 2.
    ''' </summary>
    Public Sub LoginResponse()
        If InvokeRequired Then
            Dim d As New LoginResponseCallback(AddressOf LoginResponse)
            Invoke(d)
        Else
            Application.DoEvents()
            If request.requestResult = "error_unknow" Then
                ' Makes a form hidden by index 8 visible again, so the user can see the error and
                ' retry.
                If Infos(8) = 1 Then
                    Me.Visible = True
                End If
                Form_Error.Show()
                Form_Error.ShowError(9)
                btnconnect.Visible = True
                btnconnect.Enabled = True
            ElseIf request.requestResult = "error_connect" Then
                If Infos(8) = 1 Then
                    Me.Visible = True
                End If
                Form_Error.Show()
                Form_Error.ShowError(9)
                btnconnect.Visible = True
            Else
                Try
                    Dim json As HttpInfos_Login = JsonConvert.DeserializeObject(request.requestResult, GetType(HttpInfos_Login))

                    ' The credentials are saved before VPN_State is checked, so an accepted login
                    ' with VPN_State False is still stored.
                    If json.result = "ok" Then
                        ' Only credentials the server accepted are kept, the password encrypted for this Windows user.
                        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "login", txtlogin.Text)
                        Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "password", Convert.ToBase64String(System.Security.Cryptography.ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(txtpass.Text), Nothing, System.Security.Cryptography.DataProtectionScope.CurrentUser)))
                        If json.VPN_State = False Then
                            Form_Error.Show()
                            Form_Error.ShowError(3)
                            btnconnect.Visible = True
                        Else
                            If json.MustUpdated = True Then
                                MustUpdated = True
                            End If
                            LastVersion = json.LastVersion

                            Account.Username = json.Username
                            Account.Password = txtpass.Text
                            Account.ValidityDate = json.ValidityDate

                            ' The follow-up request is sent only after Account is filled; its
                            ' result comes back through IPResponse.
                            request2 = New HttpRequest(3, "", Me)
                            threquest2 = New Thread(AddressOf request2.Request)
                            threquest2.Name = "thWebRequest"
                            threquest2.Start()
                        End If
                    Else
                        ' An Error_V of 1 maps to error 2; every other failure maps to error 1.
                        If json.Error_V = 1 Then
                            Form_Error.Show()
                            Form_Error.ShowError(2)
                            btnconnect.Visible = True
                        Else
                            Form_Error.Show()
                            Form_Error.ShowError(1)
                            btnconnect.Visible = True
                        End If
                    End If
                Catch ex As Exception
                    Form_Error.Show()
                    Form_Error.ShowError(9)
                    btnconnect.Visible = True
                End Try
            End If


            ' This runs after every branch, including both error-string branches, so the button is
            ' enabled again whatever the outcome.
            btnconnect.Enabled = True
            btnconnect.Text = "Connexion"
        End If
    End Sub

    Private Sub Txtpass_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtpass.KeyPress
        ' Pressing Enter in the password box goes through the button, so its checks and registry
        ' write still apply.
        If e.KeyChar = ControlChars.Cr Then 'Touche ENTER
            btnconnect.PerformClick()
        End If
    End Sub
    Private Sub pb_minimize_Click(sender As Object, e As EventArgs) Handles pb_minimize.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub pb_close_Click(sender As Object, e As EventArgs) Handles pb_close.Click
        Me.Close()
    End Sub
    Private Sub pb_close_MouseHover(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub
    Private Sub pb_minimize_MouseHover(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Hand
    End Sub


    Private Sub pb_minimize_MouseLeave(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub pb_close_MouseLeave(sender As Object, e As EventArgs)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtlogin_TextChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub XRails_RightPanel1_Paint(sender As Object, e As PaintEventArgs)

    End Sub

    Private Sub XRails_RightPanel1_Paint_1(sender As Object, e As PaintEventArgs) Handles XRails_RightPanel1.Paint

    End Sub

    Private Sub XRails_RightPanel1_MouseMove(sender As Object, e As MouseEventArgs) Handles XRails_RightPanel1.MouseMove, XRails_LeftPanel1.MouseMove
        ' e.X and e.Y are relative to the panel, which moves with the form, so their offset from
        ' the press point is how far the form must move. For example, a press at (10, 10) and a
        ' move to (15, 12) shifts the form by 5 and 2.
        If IsFormBeingDragged Then
            Dim tmp As New Point

            tmp.X = Me.Location.X + (e.X - MouseDownX)

            tmp.Y = Me.Location.Y + (e.Y - MouseDownY)

            Me.Location = tmp
        End If
    End Sub

    Private Sub XRails_LeftPanel1_Paint(sender As Object, e As PaintEventArgs) Handles XRails_LeftPanel1.Paint

    End Sub

    Private Sub XRails_RightPanel1_MouseUp(sender As Object, e As MouseEventArgs) Handles XRails_RightPanel1.MouseUp, XRails_LeftPanel1.MouseUp
        If e.Button = MouseButtons.Left Then
            IsFormBeingDragged = False
        End If
    End Sub

    Private Sub XRails_RightPanel1_MouseDown(sender As Object, e As MouseEventArgs) Handles XRails_RightPanel1.MouseDown, XRails_LeftPanel1.MouseDown
        If e.Button = MouseButtons.Left Then
            IsFormBeingDragged = True
            MouseDownX = e.X
            MouseDownY = e.Y
        End If
    End Sub

    Private Sub Form_Login_SystemColorsChanged(sender As Object, e As EventArgs) Handles Me.SystemColorsChanged

    End Sub

    Private Sub Form_Login_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Any exception is caught and ignored, so the form still closes even if the tray icon
        ' cannot be hidden or disposed.
        Try
            Form_Main.ntfyicon.Visible = False
            Form_Main.ntfyicon.Dispose()
        Catch ex As Exception
        End Try
    End Sub
End Class
