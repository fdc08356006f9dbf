' Keeps the application's settings under HKEY_CURRENT_USER\Software\BriteVan. SetNewRegedit writes
' the defaults, GetStartOptions reads fourteen values back by slot, getLang checks the language,
' and SaveSecuChoice records one flag from Form_Main. Registry.GetValue gets "" as its default, so
' a missing value reads as empty, but a missing key makes it return Nothing. SvrID and lang are
' read here but are not among SetNewRegedit's defaults.
Imports Microsoft.Win32

''' <summary>
''' Reads and writes user settings under HKEY_CURRENT_USER\Software\BriteVan. Every value is stored
''' as a string, with flags as "1" or "0".
''' </summary>
Module Regedit
    ' Permet de recuperer rapidement des options
    Public Function GetStartOptions()
        ' Slot 0 is never filled, so callers index from 1 and rely on the slot order below. Any
        ' exception returns the Boolean False instead of an array, so the untyped result must be
        ' checked before it is indexed.
        Try
            Dim Returnarray(0 To 14) As String
            ' Option de lancement
            Returnarray(1) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "")
            Returnarray(2) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autoconnect", "")
            Returnarray(3) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "login", "")
            Returnarray(4) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "password", "")
            ' Options du programme
            Returnarray(5) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "checkip", "")
            Returnarray(6) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "SvrID", "")
            Returnarray(7) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "winstart", "")
            Returnarray(8) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "discret", "")
            Returnarray(9) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "")
            Returnarray(10) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "sectowait", "")
            Returnarray(11) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "askclose", "")
            ' Options de distinction
            Returnarray(12) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "securchoice", "")
            Returnarray(13) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "dnsleak", "")
            ' Returned exactly as stored; SetNewRegedit stores it as "TCP" in capitals.
            Returnarray(14) = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "protocol", "")
        Return Returnarray
        Catch
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Only "fr" and "en" are accepted, case-sensitively. Anything else, such as "", "FR" or "de",
    ''' is overwritten with "fr" in the registry, and "fr" is returned. Example: a stored "en" is
    ''' returned unchanged, while a stored "de" is rewritten and the caller gets "fr".
    ''' </summary>
    Public Function getLang() As String
        Dim langValue As Object = Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "lang", "")

        If langValue = "" Or (langValue <> "fr" And langValue <> "en") Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "lang", "fr")
            Return "fr" 'Lang who is correct
        Else
            Return CStr(langValue) 'Lang who is correct
        End If

    End Function

    ''' <summary>
    ''' Stores the flag as "1" or "0"; GetStartOptions returns it in slot 12.
    ''' </summary>
    Public Sub SaveSecuChoice()
        ' On doit retenir l'état de la checkedbox
        If Form_Main.SecurityState = True Then
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "securchoice", "1")
        Else
            Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "securchoice", "0")
        End If
    End Sub

    ' Creer base de registre si non existante
	Public Sub SetNewRegedit()
		' Any exception stops the remaining writes without a report, and values written before it
		' stay in place.
		Try
			' CreateSubKey opens the key if it exists and creates it otherwise. The writes below
			' then overwrite current settings with defaults, except login and password.
			Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\BriteVan\config")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "server", AllList.Defaut_server1)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "last", AllList.Defaut_server2)
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "winstart", "1")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autologin", "0")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "autoconnect", "0")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "checkip", "1")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "discret", "0")

            ' Suite test modif groupbox VPN facile v4.1
            If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "login", "") = "" Then
                ' Writes an empty login only when the stored one is empty or absent, so saved
                ' credentials survive this reset. The password line below does the same.
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "login", "")
            End If
            If Microsoft.Win32.Registry.GetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "password", "") = "" Then
                Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "password", "")
            End If

            ' Fin du test

            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur01", "utorrent.exe")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur02", "emule.exe")
            ' secur03 to secur10 are written empty, so all ten names exist after a reset.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur03", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur04", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur05", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur06", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur07", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur08", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur09", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "secur10", "")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "expertchoice", "")
            ' Addresses are joined by "@" into one string; GetStartOptions returns it unsplit in
            ' slot 9.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "exceptions", "93.17.128.0@212.27.48.0@193.252.22.0@193.252.23.0@194.158.122.0@80.12.242.0")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "securchoice", "0")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "sectowait", "2")
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "askclose", "0")
            ' Statistique
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\stats", "TapError", "0")
            ' The counters go into the separate stats key, which SetValue creates if it is
            ' missing.
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\stats", "ServiceError", "0")
            ' dns leak 
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "dnsleak", "1")
            ' protocol
            Microsoft.Win32.Registry.SetValue("HKEY_CURRENT_USER\Software\BriteVan\config", "protocol", "TCP")

        Catch ex As Exception

        End Try
	End Sub
End Module
