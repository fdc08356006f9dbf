Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Net

Public Class OpenVPN

    ''' <summary>
    ''' Management socket shared by StartOpenVPN, StopVPN and ReceiveCallback. A new one is created
    ''' on each start that passes the service check.
    ''' </summary>
    Private sOpenVPN As Socket
    ''' <summary>
    ''' Written after "remote" in the config, so it must be set before StartOpenVPN.
    ''' </summary>
    Public SrvIP As String
    ''' <summary>
    ''' Compared case-sensitively with "tcp" and "udp"; any other value, Nothing included, gives a
    ''' config with no connection lines.
    ''' </summary>
    Public protocol As String
    Private FrmM As Form_Main
    ''' <summary>
    ''' State object for receiving data from remote device.
    ''' </summary>
    Public Class StateObject
        ' Client socket.
        Public workSocket As Socket = Nothing
        ' Size of receive buffer.
        Public Const BufferSize As Integer = 256
        ' Receive buffer.
        Public buffer As Byte() = New Byte(BufferSize) {}
        ' Received data string.
        Public sb As New System.Text.StringBuilder
    End Class

    ''' <summary>
    ''' The parameter is typed Form but is stored in a Form_Main field, so the argument must be a
    ''' Form_Main at run time.
    ''' </summary>
    Public Sub New(ByVal FrmG As Form)
        'On garde une référence à FrmM pour pouvoir interagir avec
        FrmM = FrmG
    End Sub

    ''' <summary>
    ''' Each step runs only if the previous one succeeded, because the registry entries point the
    ''' service at the config file just written. ChangeState(1) and ChangeState(2) mark how far
    ''' setup got.
    ''' </summary>
    Public Sub StartOpenVPN()
        ' Création du fichier de configuration
        If ConfigFile() = True Then

            ' On vérifie la carte réseau est OK
            If AdaptaterOK() = True Then
                ' Correction du problème d'accès au fichier, voir :
                ' http://openvpn.net/index.php/open-source/faq/72.html
                ' http://openvpn.net/index.php/open-source/faq/bb/58-vista-issues/317.html
                If Regedit_SvcOpenVPN() = True Then
                    FrmM.ChangeState(1)

                    ' On vérifie que le service OpenVPN existe et qu'il est lancé
                    If Service.ServiceGood() = True Then
                        FrmM.ChangeState(2)
                        ' On lance un socket pour dialoguer avec OpenVPN
                        sOpenVPN = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                        Dim IP As New IPEndPoint(IPAddress.Parse("127.0.0.1"), 13010)
                        ' BeginConnect returns at once, so StartOpenVPN finishes before the link
                        ' exists; the callbacks run on thread-pool threads.
                        sOpenVPN.BeginConnect(IP, New AsyncCallback(AddressOf ConnectCallback), sOpenVPN)
                    Else
                        ' Si le service ne peut être démarré on affiche une erreur

                        ' On affiche l'erreur de timeout
                        FrmM.CreateError(4, "")
                        FrmM.EndVPN()
                    End If
                Else
                    ' Si impossible d'ecrire dans la base de registre
                End If
            Else
                ' On affiche l'erreur de problème d'interface

                FrmM.CreateError(6, "")
                FrmM.EndVPN()
            End If
        Else
            ' On affiche l'erreur de problème de lecture/creation des fichiers

            FrmM.CreateError(5, "")
            FrmM.EndVPN()
        End If
    End Sub

    ''' <summary>
    ''' Disconnect(False) leaves the socket unusable, so it is then closed and the next start builds
    ''' a new one. After Close, Connected is False, and ReceiveCallback ignores any receive that
    ''' completes later.
    ''' </summary>
    Public Sub StopVPN()
        If Not sOpenVPN Is Nothing Then
            If sOpenVPN.Connected = True Then
                ' Désactiver le serveur VPN
                sOpenVPN.Disconnect(False)
            End If
            sOpenVPN.Close()
        End If

    End Sub


#Region "Socket Client"

    ''' <summary>
    ''' If EndConnect throws, for example because nothing listens on the port yet, the catch clears
    ''' ManualEndVPN and ends the session. On success one StateObject is made, and it carries the
    ''' buffer and the unfinished line text through every later ReceiveCallback.
    ''' </summary>
    Private Sub ConnectCallback(ByVal ar As IAsyncResult)
        Try
            ' Complete the connection.
            Dim s As Socket = CType(ar.AsyncState, Socket)
            s.EndConnect(ar)
            FrmM.AddDebug("Socket connected to {0}" & s.RemoteEndPoint.ToString() & vbCrLf)

            ' Create the state object.
            Dim state As New StateObject
            state.workSocket = s

            ' Begin receiving the data from the remote device.
            s.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)

        Catch ex As Exception
            FrmM.ManualEndVPN = False
            FrmM.EndVPN()
        End Try
    End Sub

    Private Sub ReceiveCallback(ByVal ar As IAsyncResult)
        ' Any exception ends the receive loop, because nothing posts BeginReceive again, and ends
        ' the session unless it has ended already.
        Try
            ' Checked first, so a receive that completes after StopVPN closed the socket does
            ' nothing.
            If sOpenVPN.Connected = True Then
                ' Retreive the state object And the client socket 
                ' from the asynchronous state object.
                Dim state As StateObject = CType(ar.AsyncState, StateObject)
                Dim client As Socket = state.workSocket

                ' Read data from the remote device.
                Dim bytesRead As Integer = client.EndReceive(ar)

                ' A zero-byte read means the management port closed. No new receive is posted, so
                ' the loop ends, and so does the session unless it has ended already.
                If bytesRead > 0 Then
                    ' There might be more data, so store the data received so far and take only
                    ' its complete lines; the rest waits for the next read.
                    Dim myStr As String = System.Text.Encoding.ASCII.GetString(state.buffer, 0, bytesRead)
                    ' Appending before splitting rejoins a line that was cut across two reads.
                    state.sb.Append(myStr)
                    myStr = state.sb.ToString()
                    ' Keeps the text up to and including the last line feed. Example: sb holds
                    ' "ABC" & vbLf & "DE", so LastIndexOf gives 3, myStr becomes the four
                    ' characters "ABC" & vbLf, and sb keeps "DE". With no line feed, LastIndexOf
                    ' gives -1, so myStr is empty and sb is unchanged.
                    myStr = myStr.Substring(0, myStr.LastIndexOf(vbLf) + 1)
                    state.sb.Remove(0, myStr.Length)

                    ' Matches the prefix of OpenVPN's real-time log lines: "LOG:", ten digits, a
                    ' comma, an optional I, N, D or W, and a comma. Example: ">LOG:" plus ten
                    ' digits plus ",I,TLS: Initial packet" becomes ">", the local time, two spaces
                    ' and "TLS: Initial packet".
                    Dim rgx As New Regex("LOG\:[0-9]{10}\,[INDW]?\,")
                    If rgx.IsMatch(myStr) Then
                        myStr = rgx.Replace(myStr, CStr(Date.Now) & "  ")
                    End If
                    ' Affichage de la réponse du serveur sur l'affichage standard
                    FrmM.AddDebug(myStr)

                    traite(client, myStr)

                    ' Get the rest of the data.
                    client.BeginReceive(state.buffer, 0, StateObject.BufferSize, 0, New AsyncCallback(AddressOf ReceiveCallback), state)
                ElseIf FrmM.VPNState <> 0 Then
                    FrmM.EndVPN()
                End If
            End If
        Catch ex As Exception
            If FrmM.VPNState <> 0 Then
                FrmM.EndVPN()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Tests the phrases in order and acts only on the first one found, so a chunk of several lines
    ''' triggers just the earliest branch. Example: a chunk holding both "Waiting for hold release"
    ''' and "real-time log notification" sends only "hold release". The normal exchange runs: hold
    ''' prompt, "log on", its reply, "hold release", Auth prompt, username, acknowledgement,
    ''' password.
    ''' </summary>
    Private Sub traite(ByVal client As Socket, ByVal Message As String)
        ' InStr returns the match position, or 0 when absent, and any non-zero value counts as
        ' True. Or combines two positions bitwise, and the result stays non-zero when either
        ' phrase is found.
        If InStr(Message, "real-time log notification") Then
            Send(client, "hold release")
        ElseIf InStr(Message, "Waiting for hold release") Then
            ' OpenVPN waits here because of management-hold. Turning real-time logging on first
            ' means the reply to "log on" triggers the hold release above.
            FrmM.ChangeState(3)
            Send(client, "log on")
        ElseIf InStr(Message, "Need 'Auth' username/password") Then
            ' Credentials are sent only when asked, because management-query-passwords makes
            ' OpenVPN prompt over this socket.
            Send(client, "username Auth """ & Accountvar.Account.Username & """")
        ElseIf InStr(Message, "username entered, but not yet verified") Then
            Send(client, "password Auth """ & Accountvar.Account.Password & """")
        ElseIf InStr(Message, "Verification Failed") Or InStr(Message, "AUTH: Received AUTH_FAILED control message") Then
            ' Login/Password est faux
            FrmM.CreateError(8, "")
            FrmM.EndVPN()
        ElseIf InStr(Message, "TLS: Initial packet from ") Then
            ' States 4, 5 and 6 follow the log lines printed as the TLS exchange starts, the
            ' adapter is set up and initialization completes.
            FrmM.ChangeState(4)
        ElseIf InStr(Message, "Successful ARP Flush on interface") Then
            FrmM.ChangeState(5)
        ElseIf InStr(Message, "Initialization Sequence Completed") Then
            FrmM.ChangeState(6)
            FrmM.VerifConnect()
        ElseIf InStr(Message, "Cannot load CA certificate file") Or InStr(Message, " Cannot open file key") Then
            ' Fichier des certificats incomplet (probablement conflit avec antivirus / OpenVPN).
            FrmM.CreateError(5, "")
            FrmM.EndVPN()
        ElseIf InStr(Message, "All TAP-Win32 adapters on this system are currently in use.") Or _
        InStr(Message, "All TAP-Windows adapters on this system are currently in use.") Or _
        InStr(Message, "Completed With Errors") Or InStr(Message, "Route addition via IPAPI failed [adaptive]") Then
            ' Erreur : Carte virtuelle occupée
            FrmM.ManualEndVPN = True
            ' ManualEndVPN is set to True before EndVPN only in this branch; the other traite
            ' branches leave it unchanged.
            FrmM.CreateError(6, "")
            FrmM.EndVPN()
        ElseIf InStr(Message, "ERROR: Windows route add command failed [adaptive]: returned error code 1") Or InStr(Message, "There are no TAP-Win32 adapters on this system.") Then
            ' Erreur : Carte virtuelle occupée par britevan please
            FrmM.CreateError(6, "")
            FrmM.EndVPN()
        ElseIf InStr(Message, "Connection reset, restarting") Or _
            InStr(Message, "failed, will try again in 5 seconds: Connection timed out ") Or InStr(Message, "failed, will try again in 5 seconds: Network is unreachable") Then
            ' Connexion perdue
            FrmM.EndVPN()
        ElseIf InStr(Message, "SIGTERM[hard,] received, process exiting") Then
            ' Déconnexion
            FrmM.EndVPN()
        ElseIf InStr(Message, "This version of OpenVPN requires a TAP-Windows") Then
            ' Problème carte réseau
            FrmM.CreateError(6, "")
            FrmM.EndVPN()
        End If
    End Sub

    ''' <summary>
    ''' OpenVPN's management interface takes one command per line, so CRLF is appended, and
    ''' characters outside ASCII go out as '?'. Nothing is sent once the socket is disconnected.
    ''' BeginSend returns before the bytes leave.
    ''' </summary>
    Private Shared Sub Send(ByVal client As Socket, ByVal data As String)
        ' Convertir en byte Array
        If client.Connected = True Then
            Dim byteData As Byte() = System.Text.Encoding.ASCII.GetBytes(data & vbCrLf)


            ' Begin sending the data to the remote device.
            client.BeginSend(byteData, 0, byteData.Length, 0, New AsyncCallback(AddressOf SendCallback), client)
        End If
    End Sub

    Private Shared Sub SendCallback(ByVal ar As IAsyncResult)
    End Sub

#End Region

    ''' <summary>
    ''' Passes when any interface description contains "TAP-Windows Adapter", matched
    ''' case-sensitively. An exception while listing interfaces also returns True, so the check
    ''' counts as passed then.
    ''' </summary>
    Private Function AdaptaterOK() As Boolean
        Try
            Dim adaptateurs() As System.Net.NetworkInformation.NetworkInterface
            adaptateurs = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
            Dim TAPWind As Boolean = False
            For Each a As System.Net.NetworkInformation.NetworkInterface In adaptateurs
                Dim ip As System.Net.NetworkInformation.IPInterfaceProperties = a.GetIPProperties

                If InStr(a.Description, "TAP-Windows Adapter") Then
                    TAPWind = True
                    Exit For
                End If
            Next
            If TAPWind Then
                Return True
            Else
                Return False
            End If
        Catch
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Builds the config text with the CA certificate and tls-auth key inline, checks the folders
    ''' and both executables, and then rewrites config\openvpn.cfg. FrmM.AppPath is joined without a
    ''' separator, so it must end with a backslash. Any exception, including one from the
    ''' HKEY_LOCAL_MACHINE writes, returns False.
    ''' </summary>
    Private Function ConfigFile() As Boolean
        Try
            Dim txt As String = ""

            ' Ajout du chemin de l'ip du serveur
            If protocol = "tcp" Then
                ' ExtraExceptIps is appended right after the port 443 with no separator.
                txt = "client" & vbCrLf &
                "dev tun" & vbCrLf &
                "proto tcp" & vbCrLf &
                "nobind" & vbCrLf &
                "persist-key" & vbCrLf &
                "persist-tun " & vbCrLf &
                "key-direction 1" & vbCrLf &
                "cipher AES-256-CBC" & vbCrLf &
                "comp-lzo" & vbCrLf &
                "auth-user-pass" & vbCrLf &
                "verb 3" & vbCrLf &
                "management 127.0.0.1 13010" & vbCrLf &
                "management-hold" & vbCrLf &
                "management-query-passwords" & vbCrLf &
                "remote " & SrvIP & " 443" & FrmM.ExtraExceptIps
            ElseIf protocol = "udp" Then
                ' Same client, key and management lines as the TCP branch, plus MTU, ping and
                ' exit-notify lines that only UDP gets.
                txt = "client" & vbCrLf &
                "dev tun" & vbCrLf &
                "proto udp" & vbCrLf &
                "nobind" & vbCrLf &
                "persist-key" & vbCrLf &
                "persist-tun " & vbCrLf &
                "key-direction 1" & vbCrLf &
                "cipher AES-256-CBC" & vbCrLf &
                "comp-lzo" & vbCrLf &
                "auth-user-pass" & vbCrLf &
                "tun-mtu 1500" & vbCrLf &
                "mssfix 1450" & vbCrLf &
                "explicit-exit-notify 3" & vbCrLf &
                "ping 15" & vbCrLf &
                "ping-restart 0" & vbCrLf &
                "ping-timer-rem" & vbCrLf &
                "reneg-sec 0" & vbCrLf &
                "pull" & vbCrLf &
                "fast-io" & vbCrLf &
                "verb 3" & vbCrLf &
                "management 127.0.0.1 13010" & vbCrLf &
                "management-hold" & vbCrLf &
                "management-query-passwords" & vbCrLf &
                "remote " & SrvIP & " 443" & FrmM.ExtraExceptIps
            End If

            ' Ajout des keys
            txt = txt & vbCrLf & "<ca>" & vbCrLf & _
                        "-----BEGIN CERTIFICATE-----" & vbCrLf & _
                        "MIIDQjCCAiqgAwIBAgIUCC1B/ZcSusrK7Uc7r80i5qrTP2swDQYJKoZIhvcNAQEL" & vbCrLf & _
                        "BQAwEzERMA8GA1UEAwwIQ2hhbmdlTWUwHhcNMjIwNDIzMTEzMzA0WhcNMzIwNDIw" & vbCrLf & _
                        "MTEzMzA0WjATMREwDwYDVQQDDAhDaGFuZ2VNZTCCASIwDQYJKoZIhvcNAQEBBQAD" & vbCrLf & _
                        "ggEPADCCAQoCggEBANNaoxmLvcsS++C+gddxP90fLHsCOyVdA5s8yVWj4ytIkW9N" & vbCrLf & _
                        "Balk2PVJ3SvmfsnirnTIqCgDg8ygybCJZnEa8jW6tar9brwHhHjpuqoGWIgNDs60" & vbCrLf & _
                        "el37+Dr3fGR18TdY5MUaL6IOU102iyPqUoTQfCt30UyITvuU6NPXpKUxrvad6+re" & vbCrLf & _
                        "wauHsfRdKA0r4cna7/xFEfcdBKhY7LcE3pG897oeqsNYewz+wDlBU3FW0RoNkc5J" & vbCrLf & _
                        "uDKJHliSxIetKZGMeaHAqQVZLqtMJfqOjmhZY420iDECTqs7F1kVmJfL0kD4DfLZ" & vbCrLf & _
                        "TjCcLJgYs1VMxBrADUndZE9WtH8QsOUrlkhaTbMCAwEAAaOBjTCBijAdBgNVHQ4E" & vbCrLf & _
                        "FgQU+cnr0ANfIvoub3ED5ENgLNWXC9EwTgYDVR0jBEcwRYAU+cnr0ANfIvoub3ED" & vbCrLf & _
                        "5ENgLNWXC9GhF6QVMBMxETAPBgNVBAMMCENoYW5nZU1lghQILUH9lxK6ysrtRzuv" & vbCrLf & _
                        "zSLmqtM/azAMBgNVHRMEBTADAQH/MAsGA1UdDwQEAwIBBjANBgkqhkiG9w0BAQsF" & vbCrLf & _
                        "AAOCAQEAIo2JLDwv9vfEdfgfNZLZ9qAu1a1peDawh+ayx2twX5p0o1Wg8IdSb8Sk" & vbCrLf & _
                        "wqpMVlOhV5yUXEjlt4DEzhvvKqNHNNB7jKYetudnjvgUfl4m6dDqtY8iLfuBwo91" & vbCrLf & _
                        "EG/fIGRNudpLHUi3Q0Gsw3kQ2jvgKKIqKg+H3gLlIvhYOAO49ckkvV4OmQIP2awk" & vbCrLf & _
                        "ZoT6g3eZHbS5gYgBGvn/zuGhQ/IPqCrDw3hwPe2KQlMY0IykPef0sZO01zAVHj29" & vbCrLf & _
                        "QrI9aJF/ExYWeCUFwZqSXaU9GB+kOX+vALW9p3CO7nw0/86CCPk8SI7DWRXngLpz" & vbCrLf & _
                        "9c6sKAbXZ48mL5O+FPe9G8QBNAdLdg==" & vbCrLf & _
                        "-----END CERTIFICATE-----" & vbCrLf & _
                        "</ca>" & vbCrLf & _
                        "<tls-auth>" & vbCrLf & _
                        "-----BEGIN OpenVPN Static key V1-----" & vbCrLf & _
                        "<TLS_AUTH_STATIC_KEY>" & vbCrLf & _
                        "-----END OpenVPN Static key V1-----" & vbCrLf & _
                        "</tls-auth>" & vbCrLf

            ' On vérifie que les dossier sont existants

            If Not IO.Directory.Exists(FrmM.AppPath & "logs") Then
                IO.Directory.CreateDirectory(FrmM.AppPath & "logs")
                If Not IO.Directory.Exists(FrmM.AppPath & "logs") Then
                    ' Problème de création  
                    Return False
                End If
            End If
            If Not IO.Directory.Exists(FrmM.AppPath & "config") Then
                IO.Directory.CreateDirectory(FrmM.AppPath & "config")
                If Not IO.Directory.Exists(FrmM.AppPath & "config") Then
                    ' Problème de création  
                    Return False
                End If
            End If

            ' On vérifie que les exécutables existent 
            If IO.File.Exists(FrmM.AppPath & "bin\openvpn.exe") = False Or
                IO.File.Exists(FrmM.AppPath & "bin\openvpnserv.exe") = False Then
                ' L'exe n'existe pas
                Return False
            End If

            ' A compatibility-layer value is written for each executable only when none is
            ' recorded, so an existing entry is kept. Writing under HKEY_LOCAL_MACHINE needs
            ' administrator rights; a failure lands in the catch.
            If Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", FrmM.AppPath & "bin\openvpnserv.exe", "") = "" Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", FrmM.AppPath & "bin\openvpnserv.exe", "WIN7RTM")
            End If
            If Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", FrmM.AppPath & "bin\openvpn.exe", "") = "" Then
                Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows NT\CurrentVersion\AppCompatFlags\Layers", FrmM.AppPath & "bin\openvpn.exe", "WIN7RTM")
            End If

            ' On risque de reutiliser ce nom, alors on supprime le fichier éventuel
            If (IO.File.Exists(FrmM.AppPath & "config\openvpn.cfg")) Then
                ' Deleting first means a failed write cannot leave the previous config for the
                ' service to use.
                IO.File.Delete(FrmM.AppPath & "config\openvpn.cfg")
            End If

            ' StreamWriter writes UTF-8 without a byte-order mark, and Using disposes it even if
            ' Write throws.
            Using OpenVPNcfg As New IO.StreamWriter(FrmM.AppPath & "config\openvpn.cfg")
                OpenVPNcfg.Write(txt)
                OpenVPNcfg.Close()
            End Using

            If IO.File.Exists(FrmM.AppPath & "config\openvpn.cfg") = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Points the OpenVPN service at this application's folders. config_dir with config_ext "cfg"
    ''' selects config\openvpn.cfg, exe_path names bin\openvpn.exe, and log_append 0 makes each
    ''' start replace the log. Registry.SetValue creates SOFTWARE\OpenVPN if it is missing. The
    ''' function returns True whenever it finishes, and a failed write raises an exception instead.
    ''' </summary>
    Private Function Regedit_SvcOpenVPN() As Boolean
        Using RegisterKey As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\", RegistryKeyPermissionCheck.Default)
            RegisterKey.SetValue("OpenVPN", FrmM.AppPath & "config", RegistryValueKind.String)
        End Using

        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "", FrmM.AppPath & "config")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "config_dir", FrmM.AppPath & "config")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "exe_path", FrmM.AppPath & "bin\openvpn.exe")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "config_ext", "cfg")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "log_append", "0")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "log_dir", FrmM.AppPath & "logs")
        Microsoft.Win32.Registry.SetValue("HKEY_LOCAL_MACHINE\SOFTWARE\OpenVPN", "priority", "NORMAL_PRIORITY_CLASS")
        Return True
    End Function

End Class
