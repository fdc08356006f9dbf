Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports Newtonsoft.Json

Module Func
    Private Const Config As String = "HKEY_CURRENT_USER\Software\BriteVan\config"

    ''' <summary>
    ''' True only for four dot-separated numbers from 0 to 255.
    ''' </summary>
    Public Function IsIpValid(ip As String) As Boolean
        Return ip IsNot Nothing AndAlso Regex.IsMatch(ip, "^((25[0-5]|2[0-4][0-9]|1?[0-9]?[0-9])\.){3}(25[0-5]|2[0-4][0-9]|1?[0-9]?[0-9])\z")
    End Function

    Public Sub OpenWebsite(url As String)
        Try
            Process.Start(url)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs a Windows command without a window and waits for it, so commands given in a row keep
    ''' their order. A command that cannot be started is ignored.
    ''' </summary>
    Private Sub RunCmd(file As String, args As String)
        Try
            Using p As Process = Process.Start(New ProcessStartInfo(file, args) With {.UseShellExecute = False, .CreateNoWindow = True})
                p.WaitForExit()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Creates or deletes the scheduled task BriteVan that starts this program with /boot at logon.
    ''' </summary>
    Public Sub AddtoStart(enable As Boolean)
        Dim schtasks As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\schtasks.exe"
        If enable Then
            RunCmd(schtasks, "/Create /TN BriteVan /TR ""\""" & Application.ExecutablePath & "\"" /boot"" /SC ONLOGON /F")
        Else
            RunCmd(schtasks, "/Delete /TN BriteVan /F")
        End If
    End Sub

    ''' <summary>
    ''' Fills the kill-list and the route exclusions of Form_Main from the saved settings.
    ''' </summary>
    Public Sub InitOptions()
        For i = 1 To 10
            Dim app As String = Registry.GetValue(Config, "secur" & Format(i, "00"), "")
            If app <> "" Then Form_Main.lvsecurity.Items.Add(app)
        Next
        If Form_Login.Infos(9) <> "" Then
            For Each ip As String In Split(Form_Login.Infos(9), "@")
                Form_Main.ExtraExceptIps += vbNewLine + "route " + ip + " 255.255.255.0 net_gateway"
                Form_Main.lstexceptips.Items.Add(ip)
            Next
        End If
    End Sub

    ''' <summary>
    ''' DefNetwork gets the first interface that is up, not loopback, and has an IPv4 gateway.
    ''' UseDNS is True when DHCP is off, so its DNS servers were set by hand.
    ''' </summary>
    Public Sub GetPrimaryNic()
        Try
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.OperationalStatus <> OperationalStatus.Up Or nic.NetworkInterfaceType = NetworkInterfaceType.Loopback Then Continue For
                Dim props As IPInterfaceProperties = nic.GetIPProperties()
                If Not props.GatewayAddresses.Any(Function(g) g.Address.AddressFamily = AddressFamily.InterNetwork AndAlso Not g.Address.Equals(Net.IPAddress.Any)) Then Continue For
                DefNetwork.Name = nic.Name
                DefNetwork.Guid = nic.Id
                For Each dns As Net.IPAddress In props.DnsAddresses
                    If dns.AddressFamily = AddressFamily.InterNetwork Then DefNetwork.DNS.Add(dns.ToString)
                Next
                DefNetwork.UseDNS = Not props.GetIPv4Properties().IsDhcpEnabled
                Exit For
            Next
        Catch ex As Exception
        End Try
    End Sub

    Public Sub DoFlushDNS()
        RunCmd("ipconfig", "/flushdns")
    End Sub

    ''' <summary>
    ''' Removes every DNS server of the default interface, so names are resolved only through the
    ''' tunnel.
    ''' </summary>
    Public Sub DoDNSLeak()
        RunCmd("netsh", "interface ipv4 set dnsservers name=""" & DefNetwork.Name & """ source=static address=none")
    End Sub

    ''' <summary>
    ''' Gives the default interface back its own DNS servers, in order, or DHCP's.
    ''' </summary>
    Public Sub RestoreDNS()
        If DefNetwork.UseDNS Then
            For i = 1 To DefNetwork.DNS.Count
                RunCmd("netsh", "interface ipv4 add dnsservers name=""" & DefNetwork.Name & """ address=" & DefNetwork.DNS(i) & " index=" & i & " validate=no")
            Next
        Else
            RunCmd("netsh", "interface ipv4 set dnsservers name=""" & DefNetwork.Name & """ source=dhcp")
        End If
    End Sub

    ''' <summary>
    ''' The tray's server entries can be clicked only while disconnected.
    ''' </summary>
    Public Sub ChangeTrayformState(state As String)
        FrmSystray.pnl_serv1.Enabled = state = "Disconnected"
        FrmSystray.pnl_serv2.Enabled = state = "Disconnected"
    End Sub

    ''' <summary>
    ''' Shows Selectedsvr as the tray's first entry and the server saved under "last" as the second.
    ''' </summary>
    Public Sub ChangeLastServer()
        FrmSystray.lbl_serv1.Text = Selectedsvr.LongName
        FrmSystray.pb_serv1.Image = My.Resources.ResourceManager.GetObject(Selectedsvr.Country_ISO)
        FrmSystray.pnl_serv1.Visible = True
        Dim last As String = Registry.GetValue(Config, "last", "")
        Dim show As Boolean = False
        If last <> "" Then
            Dim Selectedsvr2 As SelectedSvr_Str = JsonConvert.DeserializeObject(Of SelectedSvr_Str)(last)
            If Form_Main.SearchServerinList_Basic(Selectedsvr2) Then
                FrmSystray.pb_serv2.Image = My.Resources.ResourceManager.GetObject(Selectedsvr2.Country_ISO)
                FrmSystray.lbl_serv2.Text = Selectedsvr2.LongName
                show = True
            End If
        End If
        FrmSystray.pnl_serv2.Visible = show
    End Sub
End Module
