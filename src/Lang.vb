''' <summary>
''' Holds one shared set of user-facing texts (errors, connection states, prompts) and fills it with
''' French or English strings on request. The module-level LangStrings instance starts with every
''' property Nothing, so setLang must run before any text is read. setLang picks the French filler
''' only for the code "fr" and uses the English filler for every other value. Each filler assigns
''' every property of Texts, so a later call overwrites the previous language in the same instance.
''' </summary>
Module Lang
    ''' <summary>
    ''' Created once with the module, and every property is Nothing until setLang fills it. The
    ''' field is public and writable, so assigning a new Texts here would discard the loaded
    ''' language until setLang runs again.
    ''' </summary>
    Public LangStrings As New Texts

    ''' <summary>
    ''' Only the string "fr" chooses French. Every other value falls through to English, including
    ''' "en", an empty string, Nothing or an unknown code such as "de", so a bad code still loads
    ''' texts. A repeated call refills the same LangStrings instance instead of creating a new one.
    ''' </summary>
    Public Sub setLang(LangV As String)
        Select Case LangV
            Case "fr"
                LangStrings.setFrench()
            Case Else
                ' Case Else serves both as the explicit English choice and as the default for
                ' unrecognised codes.
                LangStrings.setEnglish()
        End Select
    End Sub

    ''' <summary>
    ''' A container of auto-implemented String properties with no logic beyond the two filler
    ''' methods below. Reading a property before a filler has run gives Nothing, not an empty
    ''' string. The quoted comments between groups carry no behaviour.
    ''' </summary>
    Public Class Texts
        '==================
        '== ERREUR PAGE ===
        '_ERROR_1 = Pas de port TCP
        Property Error_title_1() As String
        ''' <summary>
        ''' Each numbered error, 1 to 11, comes as a title, a description and a resolution that
        ''' share one number. Code showing error N reads Error_title_N, Error_description_N and
        ''' Error_resolv_N together. A new error needs all three properties here and assignments in
        ''' both fillers.
        ''' </summary>
        Property Error_description_1() As String
        Property Error_resolv_1() As String
        '=ERROR_1_END_=
        '_ERROR_2 = Mauvais identifiants
        Property Error_title_2() As String
        Property Error_description_2() As String
        Property Error_resolv_2() As String
        '=ERROR_2_END_=
        '_ERROR_3 = Compte restreint
        Property Error_title_3() As String
        Property Error_description_3() As String
        Property Error_resolv_3() As String
        '=ERROR_3_END_=
        '_ERROR_4 = Abonnement expiré
        Property Error_title_4() As String
        Property Error_description_4() As String
        Property Error_resolv_4() As String
        '=ERROR_4_END_=
        '_ERROR_5 = OpenVPN Service unavailable
        Property Error_title_5() As String
        Property Error_description_5() As String
        Property Error_resolv_5() As String
        '=ERROR_5_END_=
        '_ERROR_6 = Missing files
        Property Error_title_6() As String
        Property Error_description_6() As String
        Property Error_resolv_6() As String
        '=ERROR_6_END_=
        '_ERROR_7 =  Problème avec la connexion VPN
        Property Error_title_7() As String
        Property Error_description_7() As String
        Property Error_resolv_7() As String
        '=ERROR_7_END_=
        '_ERROR_8 = MyIP Request failed
        Property Error_title_8() As String
        Property Error_description_8() As String
        Property Error_resolv_8() As String
        '=ERROR_8_END_=
        '_ERROR_9 = Password error
        Property Error_title_9() As String
        Property Error_description_9() As String
        Property Error_resolv_9() As String
        '=ERROR_9_END_=
        '_ERROR_10 = Internet request
        Property Error_title_10() As String
        Property Error_description_10() As String
        Property Error_resolv_10() As String
        '=ERROR_10_END_=
        '_ERROR_11 = IP not changed
        Property Error_title_11() As String
        Property Error_description_11() As String
        Property Error_resolv_11() As String
        '=ERROR_11_END_=

        '== ERREUR SERVICE BRITEVAN ==
        '_ERROR_reinstall_service_=
        Property Error_reinstall_service() As String
        '=ERROR_reinstall_service_END_=
        Property Procedure_ok() As String
        ''' <summary>
        ''' The message text embeds the executable name openvpnserv.exe in both languages. If that
        ''' file name changes, both fillers need editing.
        ''' </summary>
        Property Service_notfound() As String
        '_CONFIRM_CLOSE_=Fermer BRITEVAN ?
        Property Confirm_close() As String
        '=CONFIRM_CLOSE_END_=
        '_MAX_EXCLUDES_=Maximum excludes programs
        Property Maximum_excludes() As String
        '=MAX_EXCLUDES_END_=
        '_GET_SERVERS_=Error Get Json Servers
        Property Error_GetServers() As String
        '=GET_SERVERS_END_=
        '_GET_SERVERS_TITLE_=Error Get Json Servers
        Property Error_GetServers_title() As String
        '=GET_SERVERS_TITLE_END_=

        Property State_StartingService() As String
        ''' <summary>
        ''' Progress texts for the connection steps, declared one after another. State_configureload
        ''' and State_verif further down belong to the same family.
        ''' </summary>
        Property State_ConnectService() As String
        Property State_StartOpenvpn() As String
        Property State_ConnectedVPNServer() As String
        '_STATE_5_=Configuration en cours...
        Property State_configureload() As String
        '=STATE_5_END_=
        '_STATE_6_=Vérifications...
        Property State_verif() As String
        '=STATE_6_END_=
        '_CONNECTED_=Connecté
        Property Connected() As String
        '=CONNECTED_END_=
        '_RECONNECT_=Reconnexion dans 5 secondes...
        Property WaitReconnect() As String
        '=RECONNECT_END_=
        '_DISCONNECT_=Déconnecter le VPN
        Property DisconnectVPN() As String
        '=DISCONNECT_END_=
        Property Dontconnected() As String
        ''' <summary>
        ''' WaitReconnect states a fixed five-second delay in its text, while Waitreconnect2 only
        ''' says a few seconds. Both numbers exist only inside the strings.
        ''' </summary>
        Property Connecting() As String
        Property Waitreconnect2() As String
        Property Pleasewait() As String
        '_LANG_CONNECTION_DURING_=Connexion en cours
        Property ConnectionDuring() As String
        '=LANG_CONNECTION_DURING_END_=
        '_LANG_CONNECTED_OK_=Vous êtes à présent connecté avec succès au VPN !
        Property NowConnected() As String
        '=LANG_CONNECTED_OK_END_=
        Property FinishConnected() As String
        '_ASK_UPDATE_=Ask Update
        Property AskUpdate() As String
        '=ASK_UPDATE_END_=
        '_DISCONNECT_VPN_=Déconnecter le VPN avant la mise à jour.
        Property PleaseDisconnectVPN() As String
        '=DISCONNECT_VPN_END_=
        '_UPDATE_WEBSITE_=Téléchargez et installez la nouvelle version sur notre site.
        Property UpdateOnWebsite() As String
        '=UPDATE_WEBSITE_END_=

        Public Sub setFrench()
            ' Assigns every property a French string. No assignment reads another property, so the
            ' order of the lines does not affect the result. vbNewLine inside a message is a
            ' carriage return plus line feed, so such messages display on several lines.
            ConnectionDuring = "Connexion en cours"
            NowConnected = "Vous êtes à présent connecté avec succès au VPN !"
            FinishConnected = "Connexion terminée"
            Dontconnected = "Vous n'êtes pas connecté"
            Connecting = "Connexion au VPN"
            Waitreconnect2 = "Reconnexion dans quelques secondes..."
            Pleasewait = "Veuillez patienter"
            Error_reinstall_service = "Un problème est survenu lors de l'opération." & vbNewLine & "Veuillez svp réinstaller le logiciel BriteVan"
            Procedure_ok = "La procédure s'est terminée avec succès."
            Service_notfound = "Fichier de configuration introuvable. (openvpnserv.exe)." & vbNewLine & "Veuillez svp réinstaller le logiciel BriteVan."
            Confirm_close = "Souhaitez-vous fermer BriteVan?"
            Maximum_excludes = "Vous avez atteint le nombre maximum de programme."
            ' This line mixes & and + for joining. Both operands are Strings, so + also
            ' concatenates here, and the result equals using & throughout.
            Error_GetServers = "Une erreur est survenue lors de la récupération de la liste des serveurs." & vbNewLine + "Redémarrez votre ordinateur. Si le problème persiste, merci de réinstaller le logiciel."
            Error_GetServers_title = "Impossible de récupérer la liste des serveurs"

            ' Each state text is a fixed phrase with no placeholders, so callers show it as is and
            ' add nothing by formatting.
            State_StartingService = "Lancement du service OpenVPN..."
            State_ConnectService = "Connexion au service OpenVPN..."
            State_StartOpenvpn = "Lancement d'OpenVPN..."
            State_ConnectedVPNServer = "Connecté au serveur VPN..."
            State_configureload = "Configuration en cours..."
            State_verif = "Vérifications..."
            Connected = "Connecté"
            WaitReconnect = "Reconnexion dans 5 secondes..."
            DisconnectVPN = "Déconnecter le VPN"
            AskUpdate = "Souhaitez-vous télécharger la nouvelle version?"
            PleaseDisconnectVPN = "Veuillez déconnecter le VPN avant de lancer la mise à jour."
            UpdateOnWebsite = "Une erreur est survenue, merci d'essayer à nouveau ou de télécharger la mise à jour directement sur notre site."

            Error_title_1 = "Impossible de récuperer les ports"
            ' The trailing + lets the statement continue on the next source line without an
            ' underscore. The value is the first sentence, one line break, then the second
            ' sentence.
            Error_description_1 = "Vous n'avez actuellement aucun port en TCP." + vbNewLine +
                                "Il n'est donc pas possible d'afficher vos ports."
            Error_resolv_1 = "Merci d'ajouter un port via votre espace " + vbNewLine +
                             "membre afin de pouvoir tester celui-ci."

            Error_title_2 = "Nom d'utilisateur ou mot de passe incorrect."
            Error_description_2 = "L'authentification a échouée, il n'est pas possible de vous identifier."
            Error_resolv_2 = "Vérifiez que les majuscules et minuscules soient bien respectées. Si le problème persiste, redéfinissez votre mot de passe dans votre espace membre BriteVan. "

            Error_title_3 = "Compte restreint"
            Error_description_3 = "Votre compte a été restreint, vous ne pouvez vous connecter."
            Error_resolv_3 = "Contactez-nous en cliquant sur le bouton ci-dessous afin" + vbNewLine +
                                    "de connaitre la raison de ce blocage."

            Error_title_4 = "Abonnement expiré"
            Error_description_4 = "Votre abonnement a expiré."
            ' Three pieces joined by two vbNewLine breaks give a three-line resolution text.
            Error_resolv_4 = "Pour pouvoir continuer à vous connecter au VPN vous devez souscrire" + vbNewLine +
                                    "à l'une de nos offres. Cliquez sur le bouton ci-dessous" + vbNewLine +
                                    "pour renouveler votre abonnement."

            Error_title_5 = "Service OpenVPN indisponible"
            Error_description_5 = "BriteVan ne peut lancer le service OpenVPN nécessaire au lancement du VPN."
            Error_resolv_5 = "Cliquez sur le bouton Résoudre le problème ci-dessous." + vbNewLine +
                             "Vous pouvez ensuite tenter à nouveau une connexion au VPN."

            Error_title_6 = "Fichier(s) manquant(s)"
            Error_description_6 = "Un ou plusieurs fichiers sont introuvables. Ceux-ci sont obligatoirement necessaire pour le bon fonctionnement du logiciel."
            Error_resolv_6 = "Réinstallez le logiciel BriteVan."

            Error_title_7 = "Problème avec la connexion VPN"
            Error_description_7 = "La connexion VPN créee lors de l'installation est introuvable."
            Error_resolv_7 = "Cliquez sur le bouton Résoudre le problème ci-dessous. Vous pourrez ensuite vous connecter au VPN."

            Error_title_8 = "Impossible de récupérer l'adresse du serveur VPN"
            Error_description_8 = "La demande d'adresse IP du serveur VPN a échouée."
            Error_resolv_8 = "Merci de redémarrer votr ordinateur, si le problème persiste, veuillez ajouter le logiciel BriteVan à la liste des exceptions de votre anti-virus."

            Error_title_9 = "Authentification échouée"
            Error_description_9 = "L'authentification sur le serveur VPN a échouée."
            ' The & on each side of vbNewLine puts the contact sentence on its own second line.
            Error_resolv_9 = "Veuillez vérifier que votre mot de passe ne contient pas de caractères spéciaux et que les majuscules/minuscules soient bien précisées." & vbNewLine &
                                     "Si le problème persiste, merci de prendre contact avec nous."

            Error_title_10 = "Erreur lors de la récupération des données"
            Error_description_10 = "Impossible de récuperer les données suite à la requète internet."
            Error_resolv_10 = "Veuillez redémarrer votre ordinateur puis tenter à nouveau la connexion au VPN." & vbNewLine &
                              "Si le problème persiste, merci de prendre contact avec nous."

            Error_title_11 = "Impossible de vérifier le changement d'adresse IP"
            Error_description_11 = "La vérification du changement d'adresse IP a échoué. Cela peut se produire en cas de problème avec la connexion VPN ou une instance d'OpenVPN déjà en cours d'exécution."
            Error_resolv_11 = "Si le problème persiste après un redémarrage de votre ordinateur, cliquez sur l'onglet Aide puis sur Re-créer la connexion VPN." & vbNewLine &
                              "Si le problème persiste, merci de prendre contact avec nous et de nous transmettre le debug disponible dans l'onglet Aide puis Debug."

        End Sub

        ''' <summary>
        ''' Mirrors setFrench and must assign the same set of properties, because switching
        ''' languages only overwrites what is assigned. Suppose a property were set in French but
        ''' skipped here. It would keep its French text after a switch to English, and it would stay
        ''' Nothing if English were the only language ever loaded.
        ''' </summary>
        Public Sub setEnglish()
            ConnectionDuring = "Connection in progress"
            NowConnected = "You are now successfully connected to the VPN!"
            FinishConnected = "Connection completed"
            Dontconnected = "Disconnected"
            Connecting = "Connect to VPN"
            Waitreconnect2 = "Reconnect in a few seconds ..."
            Pleasewait = "Please wait"
            Error_reinstall_service = "There was a problem during the operation." + vbNewLine + "Please install the BriteVan software again"
            Procedure_ok = "The procedure completed successfully."
            ' As in French, the executable name is part of the displayed text, so the two messages
            ' change together.
            Service_notfound = "Configuration file not found (openvpnserv.exe)." + vbNewLine + "Please install the BriteVan software again."
            Confirm_close = "Please confirm closing?"
            Maximum_excludes = "You have reached the maximum number of programs."
            ' Continuation after + spreads the message over two source lines. The text itself has
            ' one break, the one from vbNewLine.
            Error_GetServers = "An error occurred while retrieving the server list." + vbNewLine +
                                "Restart your computer If the problem persists, please reinstall the software."
            Error_GetServers_title = "Unable to retrieve the list of servers"
            State_StartingService = "Launching OpenVPN Service ..."
            State_ConnectService = "OpenVPN service connection ..."
            State_StartOpenvpn = "Launching OpenVPN ..."
            State_ConnectedVPNServer = "Connected to the VPN server ..."
            State_configureload = "Configuration in progress ..."
            ' The English state text is set independently of the French one, so the two fillers
            ' need not carry the same wording for a property.
            State_verif = "Checking IP ..."
            Connected = "Connected"
            WaitReconnect = "Reconnect in 5 seconds ..."
            DisconnectVPN = "Disconnect VPN"
            AskUpdate = "Do you want download the new version ?"
            PleaseDisconnectVPN = "Please disconnect the VPN before starting the update."
            UpdateOnWebsite = "An error has occurred, please try again or download the update directly from our site."

            Error_title_1 = "Unable to retrieve the ports"
            ' & and vbNewLine give a two-line description, with the break after the first
            ' sentence.
            Error_description_1 = "You currently have no TCP ports." & vbNewLine &
                                  "It is not possible to display your ports."
            Error_resolv_1 = "Please add a port via your" & vbNewLine &
                             "member space to test this one."

            Error_title_2 = "Username or password incorrect."
            Error_description_2 = "Authentication failed, it is not possible to identify you."
            Error_resolv_2 = "Check that uppercase and lowercase are respected If the problem persists, reset your password in your BriteVan member area."

            Error_title_3 = "Restricted account"
            Error_description_3 = "Your account has been restricted, you can not login."
            Error_resolv_3 = "Contact us by clicking the button below to" & vbNewLine &
                                    "to know the reason for this hang."

            Error_title_4 = "Subscription expired"
            Error_description_4 = "Your subscription has expired."
            ' As in the French version, two vbNewLine breaks make this a three-line resolution.
            Error_resolv_4 = "To continue to connect to the VPN you must subscribe" & vbNewLine &
                             "to one of our offers Click the button below" & vbNewLine &
                             "to renew your subscription."

            Error_title_5 = "OpenVPN service unavailable"
            Error_description_5 = "BriteVan can not launch the OpenVPN service needed to launch the VPN."
            Error_resolv_5 = "Click the Troubleshoot button below." + vbNewLine +
                             "You can then try to connect to the VPN again."

            Error_title_6 = "Missing file (s)"
            Error_description_6 = "One or more files could not be found, which are required for the proper functioning of the software."
            Error_resolv_6 = "Reinstall the BriteVan software."

            Error_title_7 = "Problem with VPN connection"
            Error_description_7 = "The VPN connection created during the installation was not found."
            Error_resolv_7 = "Click the Troubleshoot button below and you can connect to the VPN."

            Error_title_8 = "Unable to retrieve the VPN server address"
            Error_description_8 = "The IP address request of the VPN server failed."
            Error_resolv_8 = "Please restart your computer, if the problem persists, please add the BriteVan software to the list of exceptions of your anti-virus."

            Error_title_9 = "Authentication failed"
            Error_description_9 = "Authentication on the VPN server failed."
            Error_resolv_9 = "Please check that your password does not contain any special characters and that the upper / lower case is well specified." & vbNewLine &
                                     "If the problem persists, please contact us."

            Error_title_10 = "Error recovering data"
            Error_description_10 = "Unable to retrieve data as a result of the internet request."
            Error_resolv_10 = "Please restart your computer and try to connect to the VPN again." & vbNewLine &
                              "If the problem persists, please contact us."

            Error_title_11 = "Unable to check IP address change"
            Error_description_11 = "Check for IP address change failed, this can happen if there is a problem with the VPN connection or OpenVPN instance already running."
            ' After this last assignment, all three texts for error 11, and every other property,
            ' hold English strings.
            Error_resolv_11 = "If the problem persists after rebooting your computer, click the Help tab and then Re-create the VPN connection." & vbNewLine &
                              "If the problem persists, please contact us and send us the debug available in the Help and Debug tab."

        End Sub
    End Class

End Module
