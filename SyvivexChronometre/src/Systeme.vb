Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

''' <summary>
''' The race-timing decoder, reached over a serial port or over its Ethernet module (UDP). Commands go
''' out as frames (see Trame). What arrives raises DonneesRecues with the raw bytes, then the event of
''' each whole frame: EtatRecu, PassageRecu or ConfigurationRecue. Events come on the link's threads.
''' </summary>
Public Class Systeme

    Public Enum EnumConnexion
        ''' <summary>No link.</summary>
        Deconnecte
        ''' <summary>The link is open and the decoder has not answered yet.</summary>
        Connexion_En_Cours
        ''' <summary>The link is open but no decoder answered in time: only the port is there, as with
        ''' a decoder in update mode, which answers the firmware frames alone.</summary>
        PortCom
        ''' <summary>The decoder answers.</summary>
        Connecte
    End Enum

    Public Enum EnumProtocole
        SyvivexStandard = 1
        SyvivexUsbV2012 = 2
        CP540WP26 = 3
        CP540WP27 = 4
        VelacoomIsoSport = 5
        DistantSyvivex = 6
        DistantCp540wp26 = 7
        DistantCp540wp27 = 8
    End Enum

    ''' <summary>
    ''' The UDP port where the Ethernet module takes its configuration and the search.
    ''' </summary>
    Public Const PORT_CONFIGURATION As Integer = 2009
    Private Const DELAI_REPONSE As Integer = 2000
    Private Const TAILLE_BLOC As Integer = 512

    Public Event ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event DonneesRecues(ByVal Sender As Object, ByVal e As EventArgsDonneesRecues)
    Public Event PassageRecu(ByVal Sender As Object, ByVal e As EventArgsPassage)
    Public Event EtatRecu(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event ConfigurationRecue(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event LireConfigurationModuleEthernetTerminee(ByVal Sender As Object, ByVal e As EventArgsConfigurationModuleEthernet)
    Public Event EcrireConfigurationModuleEthernetTerminee(ByVal Sender As Object, ByVal e As EventArgsConfigurationModuleEthernet)
    Public Event RechercheModuleEthernetTerminee(ByVal Sender As Object, ByVal e As EventArgsRechercheModuleEthernet)
    Public Event MiseAJourProgression(ByVal Sender As Object, ByVal e As EventArgsMiseAJourProgression)
    Public Event MiseAJourTerminee(ByVal Sender As Object, ByVal e As EventArgsMiseAJourTerminee)

    ''' <summary>
    ''' Where RechercherModuleEthernet sends its request: an IP address, or empty for the broadcast.
    ''' </summary>
    Public Params As String = ""

    Private WithEvents _Lien As Connexion.Lien
    Private _Connexion As EnumConnexion = EnumConnexion.Deconnecte
    Private _AttenteReponse As Timer
    Private _Tampon As New StringBuilder
    Private _Etat As EtatChronometre
    Private _Configuration As ConfigurationDecodeur
    Private _Annuler As Boolean
    Private _SignalMiseAJour As New AutoResetEvent(False)
    Private _ReponseMiseAJour As Trame

    ''' <summary>
    ''' The names of the decoder's protocols.
    ''' </summary>
    Public Shared ReadOnly Property ListeProtocole(ByVal Protocole As EnumProtocole) As String
        Get
            Select Case Protocole
                Case EnumProtocole.SyvivexStandard : Return "Syvivex Standard"
                Case EnumProtocole.SyvivexUsbV2012 : Return "Syvivex USB V2012"
                Case EnumProtocole.CP540WP26 : Return "CP540 WP26"
                Case EnumProtocole.CP540WP27 : Return "CP540 WP27"
                Case EnumProtocole.VelacoomIsoSport : Return "Velacoom IsoSport"
                Case Else : Return Protocole.ToString()
            End Select
        End Get
    End Property

    Public ReadOnly Property Connexion As EnumConnexion
        Get
            Return _Connexion
        End Get
    End Property

    Public ReadOnly Property EstConnexionEthernet As Boolean
        Get
            Return TypeOf _Lien Is Connexion.Udp
        End Get
    End Property

    ''' <summary>
    ''' The decoder's text encoding, Windows-1252.
    ''' </summary>
    Public ReadOnly Property Encodage As Encoding
        Get
            Return Encoding.GetEncoding(1252)
        End Get
    End Property

    ''' <summary>
    ''' The decoder's state of its last state answer, Nothing before the first.
    ''' </summary>
    Public ReadOnly Property Etat As EtatChronometre
        Get
            Return _Etat
        End Get
    End Property

    ''' <summary>
    ''' The decoder's configuration of its last configuration answer, Nothing before the first.
    ''' </summary>
    Public ReadOnly Property Configuration As ConfigurationDecodeur
        Get
            Return _Configuration
        End Get
    End Property

#Region "Connexion"

    ''' <summary>
    ''' Opens a serial port. The protocol sets its speed: 115200 bauds for the USB protocol of 2012,
    ''' 9600 for the others.
    ''' </summary>
    Public Sub OuvrirConnexion(ByVal PortSerie As String, ByVal Protocole As EnumProtocole)
        Ouvrir(New Connexion.SerialPort(PortSerie, If(Protocole = EnumProtocole.SyvivexUsbV2012, 115200, 9600)))
    End Sub

    ''' <summary>
    ''' Opens the UDP link to the Ethernet module at AdresseIP:PortDestination, from PortLocal on
    ''' AdresseIPLocale (empty: every address of this computer). The frames are the same for every
    ''' protocol.
    ''' </summary>
    Public Sub OuvrirConnexion(ByVal AdresseIP As String, ByVal PortDestination As Integer, ByVal Protocole As EnumProtocole, ByVal AdresseIPLocale As String, ByVal PortLocal As Integer)
        Ouvrir(New Connexion.Udp(AdresseIP, PortDestination, AdresseIPLocale, PortLocal))
    End Sub

    Private Sub Ouvrir(ByVal Lien As Connexion.Lien)
        FermerConnexion()
        _Lien = Lien
        ChangerConnexion(EnumConnexion.Connexion_En_Cours)
        _AttenteReponse = New Timer(AddressOf FinAttenteReponse, Lien, DELAI_REPONSE, Timeout.Infinite)
    End Sub

    Private Sub FinAttenteReponse(ByVal Lien As Object)
        If Lien Is _Lien AndAlso _Connexion = EnumConnexion.Connexion_En_Cours Then ChangerConnexion(EnumConnexion.PortCom)
    End Sub

    Public Sub FermerConnexion()
        If _Lien Is Nothing Then Return
        _Lien.Fermer()
        _Lien = Nothing
        ChangerConnexion(EnumConnexion.Deconnecte)
    End Sub

    Private Sub ChangerConnexion(ByVal Connexion As EnumConnexion)
        _Connexion = Connexion
        RaiseEvent ConnexionChange(Me, EventArgs.Empty)
    End Sub

    Private Sub Envoyer(ByVal Commande As String, ByVal ParamArray Champs() As Object)
        If _Lien IsNot Nothing Then _Lien.Envoyer(Encodage.GetBytes(Trame.Construire(Commande, Champs)))
    End Sub

    Private Sub _Lien_DonneesRecues(ByVal Octets() As Byte) Handles _Lien.DonneesRecues
        Dim Lignes() As String
        RaiseEvent DonneesRecues(Me, New EventArgsDonneesRecues(Octets))
        ' Frames end with CR LF; what follows the last one waits for the rest.
        SyncLock _Tampon
            _Tampon.Append(Encodage.GetString(Octets))
            Lignes = _Tampon.ToString().Split(CChar(vbLf))
            _Tampon.Clear().Append(Lignes(Lignes.Length - 1))
        End SyncLock
        For I As Integer = 0 To Lignes.Length - 2
            Try
                Traiter(Trame.Lire(Lignes(I).TrimEnd(CChar(vbCr))))
            Catch ex As Exception
                ' A frame whose fields can't be read is only traced.
                TraceApp.Ecrire(ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A damaged frame (Nothing) or an unknown one is left aside: its bytes were shown, nothing else.
    ''' </summary>
    Private Sub Traiter(ByVal Trame As Trame)
        If Trame Is Nothing Then Return
        Select Case Trame.Commande
            Case "FA", "FR"
                _ReponseMiseAJour = Trame
                _SignalMiseAJour.Set()
                Return
            Case "ST", "PA", "CF", "OK"
                If _Connexion <> EnumConnexion.Connecte Then ChangerConnexion(EnumConnexion.Connecte)
            Case Else
                Return
        End Select
        Select Case Trame.Commande
            Case "ST"
                _Etat = EtatChronometre.Lire(Trame.Champs)
                RaiseEvent EtatRecu(Me, EventArgs.Empty)
            Case "PA"
                RaiseEvent PassageRecu(Me, New EventArgsPassage With {.Numero = CInt(Trame.Champs(0)), .Boucle = Trame.Champs(1), .Transpondeur = CInt(Trame.Champs(2)), .Heure = TimeSpan.Parse(Trame.Champs(3), Globalization.CultureInfo.InvariantCulture)})
            Case "CF"
                _Configuration = ConfigurationDecodeur.Lire(Trame.Champs)
                RaiseEvent ConfigurationRecue(Me, EventArgs.Empty)
        End Select
    End Sub

#End Region

#Region "Commandes"

    Public Sub Demarrer()
        Envoyer("DE")
    End Sub

    Public Sub Arreter()
        Envoyer("AR")
    End Sub

    ''' <summary>
    ''' Asks the decoder's state; its answer raises EtatRecu.
    ''' </summary>
    Public Sub DemanderEtat()
        Envoyer("ET")
    End Sub

    ''' <summary>
    ''' Acknowledges the passings that the decoder holds, so that Repeter no longer sends them.
    ''' </summary>
    Public Sub Acquitter()
        Envoyer("AC")
    End Sub

    ''' <summary>
    ''' Asks the decoder to send again the passings not acknowledged.
    ''' </summary>
    Public Sub Repeter()
        Envoyer("RE")
    End Sub

    Public Sub EnvoyerNiveauSTA(ByVal Niveau As Integer)
        Envoyer("NS", Niveau)
    End Sub

    Public Sub EnvoyerNiveauBOX(ByVal Niveau As Integer)
        Envoyer("NB", Niveau)
    End Sub

    Public Sub EnvoyerHeure(ByVal Heure As TimeSpan)
        Envoyer("HE", Fonctions.Conversion.TimeSpanToString(Heure))
    End Sub

    Public Sub EnvoyerDate(ByVal Jour As Date)
        Envoyer("DA", Jour.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture))
    End Sub

    ''' <summary>
    ''' The loop (1 to 16) of the remote decoder.
    ''' </summary>
    Public Sub EnvoyerBoucleDistant(ByVal Boucle As Integer)
        Envoyer("BD", Boucle)
    End Sub

    ''' <summary>
    ''' The remote decoder's level, in steps of 10.
    ''' </summary>
    Public Sub EnvoyerNiveauBoucleDistant(ByVal Niveau As Integer)
        Envoyer("ND", Niveau)
    End Sub

    ''' <summary>
    ''' Asks the remote decoder to take its time from its GPS.
    ''' </summary>
    Public Sub EnvoyerGps()
        Envoyer("GP")
    End Sub

    ''' <summary>
    ''' The protocol of the remote RFID reader, with its radio channel.
    ''' </summary>
    Public Sub EnvoyerProtocoleRFID(ByVal Protocole As EnumProtocole, ByVal Canal As Integer)
        Envoyer("RP", CInt(Protocole), Canal)
    End Sub

    ''' <summary>
    ''' The antennas of the remote RFID reader, by their command id.
    ''' </summary>
    Public Sub EnvoyerAntenneRFID(ByVal Antenne As Integer)
        Envoyer("RA", Antenne)
    End Sub

    ''' <summary>
    ''' Asks the decoder's configuration; its answer raises ConfigurationRecue.
    ''' </summary>
    Public Sub LireConfiguration()
        Envoyer("LC")
    End Sub

    ''' <summary>
    ''' Writes the decoder's configuration; it answers with the configuration it now holds.
    ''' </summary>
    Public Sub EcrireConfiguration(ByVal Configuration As ConfigurationDecodeur)
        Envoyer("EC", Configuration.VersChamps())
    End Sub

#End Region

#Region "Module Ethernet"

    Public Sub LireConfigurationModuleEthernet()
        DemanderModule(AdresseModule(), "MR", {}, True, Sub(Modules) RaiseEvent LireConfigurationModuleEthernetTerminee(Me, New EventArgsConfigurationModuleEthernet(Modules.FirstOrDefault())))
    End Sub

    ''' <summary>
    ''' Writes the module's IP settings. The module answers with them, then restarts on them.
    ''' </summary>
    Public Sub EcrireConfigurationModuleEthernet(ByVal Configuration As ConfigurationIp)
        DemanderModule(AdresseModule(), "MW", Configuration.VersChamps(), True, Sub(Modules) RaiseEvent EcrireConfigurationModuleEthernetTerminee(Me, New EventArgsConfigurationModuleEthernet(Modules.FirstOrDefault())))
    End Sub

    ''' <summary>
    ''' Asks every module where Params says, and gives those that answered.
    ''' </summary>
    Public Sub RechercherModuleEthernet()
        Dim Adresse As IPAddress = If(String.IsNullOrEmpty(Params), IPAddress.Broadcast, IPAddress.Parse(Params))
        DemanderModule(Adresse, "MS", {}, False, Sub(Modules) RaiseEvent RechercheModuleEthernetTerminee(Me, New EventArgsRechercheModuleEthernet(Modules)))
    End Sub

    ''' <summary>
    ''' The address of the module of the open UDP link.
    ''' </summary>
    Private Function AdresseModule() As IPAddress
        Return DirectCast(_Lien, Connexion.Udp).Destination.Address
    End Function

    ''' <summary>
    ''' Sends a frame to the configuration port and, on a thread of its own, gives Terminee the modules
    ''' that answered within DELAI_REPONSE: the first one alone when UneSeule is set.
    ''' </summary>
    Private Sub DemanderModule(ByVal Adresse As IPAddress, ByVal Commande As String, ByVal Champs() As Object, ByVal UneSeule As Boolean, ByVal Terminee As Action(Of ConfigurationModuleEthernet()))
        Dim Client As New UdpClient(0)
        Dim Octets() As Byte = Encodage.GetBytes(Trame.Construire(Commande, Champs))
        Client.EnableBroadcast = True
        Client.Send(Octets, Octets.Length, New IPEndPoint(Adresse, PORT_CONFIGURATION))
        Tasks.Task.Run(
            Sub()
                Dim Modules As New List(Of ConfigurationModuleEthernet), Source As IPEndPoint = Nothing
                Dim Fin As Date = Date.Now.AddMilliseconds(DELAI_REPONSE)
                Try
                    Do While Date.Now < Fin AndAlso Not (UneSeule AndAlso Modules.Count > 0)
                        Client.Client.ReceiveTimeout = CInt(Math.Max(1, (Fin - Date.Now).TotalMilliseconds))
                        Dim Reponse As Trame = Trame.Lire(Encodage.GetString(Client.Receive(Source)).TrimEnd(CChar(vbCr), CChar(vbLf)))
                        If Reponse IsNot Nothing AndAlso Reponse.Commande = "MC" Then Modules.Add(ConfigurationModuleEthernet.Lire(Reponse.Champs))
                    Loop
                Catch ex As SocketException
                    ' Nothing more came in time.
                End Try
                Client.Close()
                Terminee(Modules.ToArray())
            End Sub)
    End Sub

#End Region

#Region "Mise à jour du firmware"

    ''' <summary>
    ''' Sends a firmware file to the decoder in update mode, on a thread of its own: its size and CRC-32
    ''' first, then blocks of TAILLE_BLOC bytes, each acknowledged (three tries), then the end, which
    ''' the decoder answers with whether the whole file arrived. MiseAJourProgression follows the
    ''' blocks and MiseAJourTerminee gives the result.
    ''' </summary>
    Public Sub MiseAJourFirmware(ByVal Fichier As String)
        Dim Octets() As Byte = IO.File.ReadAllBytes(Fichier)
        _Annuler = False
        Dim Envoi As New Thread(Sub() EnvoyerFirmware(Octets))
        Envoi.IsBackground = True
        Envoi.Start()
    End Sub

    ''' <summary>
    ''' Stops the firmware being sent; MiseAJourTerminee then tells a failure.
    ''' </summary>
    Public Sub AnnulerMiseAJourFirmware()
        _Annuler = True
    End Sub

    Private Sub EnvoyerFirmware(ByVal Octets() As Byte)
        Dim NbBlocs As Integer = (Octets.Length + TAILLE_BLOC - 1) \ TAILLE_BLOC
        Dim Crc32 As UInteger = CRC.CalculerCrcInverser(Octets, &HEDB88320UI, &HFFFFFFFFUI) Xor &HFFFFFFFFUI
        Dim Succes As Boolean = EnvoyerAcquitte(Trame.Construire("FD", Octets.Length, Crc32.ToString("X8")), "FA;0")
        For Bloc As Integer = 1 To NbBlocs
            If Not Succes Then Exit For
            Dim Debut As Integer = (Bloc - 1) * TAILLE_BLOC
            Succes = EnvoyerAcquitte(Trame.Construire("FB", Bloc, BitConverter.ToString(Octets, Debut, Math.Min(TAILLE_BLOC, Octets.Length - Debut)).Replace("-", "")), "FA;" & Bloc)
            If Succes Then RaiseEvent MiseAJourProgression(Me, New EventArgsMiseAJourProgression(Bloc * 100 \ NbBlocs))
        Next
        Succes = Succes AndAlso EnvoyerAcquitte(Trame.Construire("FF"), "FR") AndAlso _ReponseMiseAJour.Champs(0) = "1"
        RaiseEvent MiseAJourTerminee(Me, New EventArgsMiseAJourTerminee(Succes))
    End Sub

    ''' <summary>
    ''' Sends a frame until the decoder answers Attendu (a whole answer, or only its command), three
    ''' times at most. False when cancelled, closed or never answered.
    ''' </summary>
    Private Function EnvoyerAcquitte(ByVal Texte As String, ByVal Attendu As String) As Boolean
        For Essai As Integer = 1 To 3
            Dim Lien As Connexion.Lien = _Lien
            If _Annuler OrElse Lien Is Nothing Then Return False
            _SignalMiseAJour.Reset()
            Lien.Envoyer(Encodage.GetBytes(Texte))
            If _SignalMiseAJour.WaitOne(DELAI_REPONSE) Then
                Dim Reponse As Trame = _ReponseMiseAJour
                If Reponse.Commande = Attendu OrElse String.Join(";", {Reponse.Commande}.Concat(Reponse.Champs)) = Attendu Then Return True
            End If
        Next
        Return False
    End Function

#End Region

End Class
