Imports System.Net
Imports Newtonsoft.Json.Linq
Imports System.IO.File
Imports System.IO
Imports System.Net.Sockets
Imports Newtonsoft.Json
Imports Microsoft.Win32

Partial Public Class Form_Main
    Inherits System.Windows.Forms.Form

    Public Delegate Sub WebResponseCallback(ByVal webNB As Integer, ByVal webInfos As String)

    Public Class Panel_VB
        Inherits Panel
    End Class

    ''' <summary>
    ''' Holds the controls of one list row. OriginID and FromList are filled only for favourite
    ''' rows: FromList names the source list ("Country" or "Details"), and OriginID is the row's
    ''' index in that list.
    ''' </summary>
    Private Structure Pnl_Details_str
        Friend Pnl As Panel
        Friend lbl As Label
        Friend img As PictureBox
        Friend Star As PictureBox
        Friend NBUsers As Label
        Friend OriginID As Integer
        Friend FromList As String
    End Structure

    ''' <summary>
    ''' The button stays disabled until Repair_Tap returns, so it cannot start a second repair. The
    ''' loading panel is hidden again whatever the result.
    ''' </summary>
    Private Sub Btn_createconnexion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_createconnexion.Click
        btn_createconnexion.Enabled = False
        btn_createconnexion.ForeColor = Color.White
        pnl_loadservice.Visible = True

        If RepairFunc.Repair_Tap() = False Then
            MsgBox(Lang.LangStrings.Error_reinstall_service, MsgBoxStyle.Exclamation, "Erreur")
        Else
            MsgBox(Lang.LangStrings.Procedure_ok, MsgBoxStyle.Information, "Fin")
        End If

        pnl_loadservice.Visible = False
        btn_createconnexion.Enabled = True
    End Sub

    Private Sub btnaddexclusions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnaddexclusions.Click
        If Func.IsIpValid(txt_ip.Text) = False Then
            MsgBox("Erreur de format, veuillez svp corriger.", MsgBoxStyle.Exclamation, "Erreur")
            Exit Sub
        End If
        Dim IpFinale As String
        IpFinale = Mid(txt_ip.Text, 1, txt_ip.Text.LastIndexOf(".")) + ".0"

        ' Exclusions are kept as one registry string joined by "@". If the key is missing,
        ' GetValue returns Nothing, which VB compares equal to "", so the first entry is then
        ' stored without a separator.
        Dim ExcludedIps = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "")

        If ExcludedIps = "" Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", IpFinale)
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", ExcludedIps & "@" & IpFinale)
        End If

        ExtraExceptIps += vbNewLine + "route " + IpFinale + " 255.255.255.0 net_gateway"

        lstexceptips.Items.Add(IpFinale)

        txt_ip.Text = ""
    End Sub

    Private Sub btn_gosupport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_gosupport.Click
        If cb_langen.Checked = True Then
            Func.OpenWebsite("https://www.securetunnel.example/en/contact/")
        Else
            Func.OpenWebsite("https://www.securetunnel.example/nous-contacter/")
        End If
    End Sub

    Private Sub Btndelexclusions_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btndelexclusions.Click
        If lstexceptips.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim ExcludedIps = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "")

        If InStr(ExcludedIps, "@" + lstexceptips.SelectedItems(0).Text) <> 0 Or ExcludedIps = lstexceptips.SelectedItems(0).Text Then
            ' With no "@" in the stored value, the match was the only entry, so the value is
            ' emptied.
            If InStr(ExcludedIps, "@") = 0 Then
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "")
            Else
                Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", Microsoft.VisualBasic.Strings.Replace(ExcludedIps, "@" + lstexceptips.SelectedItems(0).Text, ""))
            End If
            lstexceptips.SelectedItems(0).Remove()
        ElseIf InStr(ExcludedIps, lstexceptips.SelectedItems(0).Text + "@") <> 0 Then
            ' Start 1 and count 1 limit the replacement to the first occurrence, which is the
            ' leading entry.
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", Microsoft.VisualBasic.Strings.Replace(ExcludedIps, lstexceptips.SelectedItems(0).Text + "@", "", 1, 1))
            lstexceptips.SelectedItems(0).Remove()
        End If

        ' The list box and the route text are rebuilt from the stored value, so both match the
        ' registry even when neither branch matched.
        ExcludedIps = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "")

        ExtraExceptIps = ""
        lstexceptips.Items.Clear()

        If ExcludedIps <> "" Then
            Dim strs() As String
            strs = Split(ExcludedIps, "@")
            Dim s As Integer
            For s = 0 To UBound(strs, 1)
                ExtraExceptIps += vbNewLine + "route " + strs(s) + " 255.255.255.0 net_gateway"
                lstexceptips.Items.Add(strs(s))
            Next s
        End If
    End Sub

    Private Sub lbl_update_go_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_update_go.Click
        ' An update is refused while VPNState is nonzero. UpdateStarted blocks a second download
        ' until DownloadUpdateEnded or the Catch resets it.
        If VPNState <> 0 Then
            MsgBox(Lang.LangStrings.PleaseDisconnectVPN, MsgBoxStyle.Critical, "Erreur lors de la mise à jour")
            Exit Sub
        End If

        Try
            If UpdateStarted = False Then
                UpdateStarted = True
                ' Any earlier copy is deleted first, so the Exists check on completion refers to
                ' this download.
                If Exists(AppPath + "BriteVan.exe") Then
                    System.IO.File.Delete(AppPath + "BriteVan.exe")
                End If
                Using wc As New WebClient()
                    AddHandler wc.DownloadProgressChanged, AddressOf DownloadUpdateProgress
                    AddHandler wc.DownloadFileCompleted, AddressOf DownloadUpdateEnded
                    wc.DownloadFileAsync(New Uri(My.Settings.UpdateUrl & "BriteVan.exe"), AppPath + "BriteVan.exe")
                End Using
            End If
        Catch ex As Exception
            UpdateStarted = False
            MsgBox(Lang.LangStrings.UpdateOnWebsite, MsgBoxStyle.Critical, "Erreur lors de la mise à jour")
        End Try
    End Sub

    Private Sub lbl_update_go_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_update_go.MouseEnter
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub lbl_update_go_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lbl_update_go.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub tb_index_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tb_index.Click

    End Sub

    ''' <summary>
    ''' The handler takes no parameters; VB's relaxed delegate conversion lets it handle
    ''' DownloadProgressChanged anyway.
    ''' </summary>
    Public Sub DownloadUpdateProgress()
        lbl_update_lastver.Text = "En cours..."
    End Sub

    Public Sub DownloadUpdateEnded(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs)
        lbl_update_lastver.Text = "Lancement..."
        UpdateStarted = False
        ' A failed or cancelled download may leave a partial file, which is not run.
        If e.Error Is Nothing And Not e.Cancelled And Exists(AppPath + "BriteVan.exe") Then
            ' On a good download, the fetched executable is started as its own process and this
            ' form closes.
            Dim installer As New Process()
            With installer.StartInfo
                .FileName = AppPath + "BriteVan.exe"
                .UseShellExecute = False
                .CreateNoWindow = False
                .RedirectStandardOutput = False
            End With
            installer.Start()
            Me.Close()
        Else
            UpdateStarted = False
            lbl_update_lastver.Text = ""
            MsgBox(Lang.LangStrings.UpdateOnWebsite, MsgBoxStyle.Critical, "Erreur lors de la mise à jour")
        End If
    End Sub
End Class
