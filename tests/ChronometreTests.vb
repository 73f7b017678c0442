Imports System.Net
Imports System.Net.Sockets
Imports Syvivex.Chronometre

''' <summary>
''' Syvivex.Chronometre's Systeme against the decoder stand-in. Every stand-in takes the module's
''' configuration port, so the tests that start one run one at a time (collection "Decodeur").
''' </summary>
<Collection("Decodeur")>
Public Class ChronometreTests

    ''' <summary>
    ''' Builds a Systeme aimed at the given address, and at the DecodeurSimule port whenever Port is
    ''' 0. Each call asks for a local port that is free at that moment, and asks for the state at
    ''' once. A test therefore sees Connexion_En_Cours until the reply arrives, and can reconnect
    ''' after FermerConnexion by calling this again.
    ''' </summary>
    Private Shared Function Connecter(ByVal Decodeur As DecodeurSimule, Optional ByVal Adresse As String = "127.0.0.1", Optional ByVal Port As Integer = 0) As Systeme
        Dim Chronometre As New Systeme
        ' Port 0 never reaches OuvrirConnexion: it selects Decodeur.Port.
        ' ModuleEthernet_LireRechercherEcrire passes an explicit port to reach the module on its
        ' rewritten address.
        Chronometre.OuvrirConnexion(Adresse, If(Port = 0, Decodeur.Port, Port), Systeme.EnumProtocole.SyvivexUsbV2012, "", DecodeurSimule.PortLibre())
        Chronometre.DemanderEtat()
        Return Chronometre
    End Function

    <Fact>
    Public Sub Udp_ConnecteEtatEtCommandes()
        Using Decodeur As New DecodeurSimule
            ' Donnees gathers every received datagram, decoded with the Systeme's own Encodage.
            ' Appends are serialised by a lock on the builder itself.
            Dim Chronometre As Systeme = Connecter(Decodeur), Donnees As New Text.StringBuilder
            AddHandler Chronometre.DonneesRecues, Sub(s, e)
                                                      SyncLock Donnees
                                                          Donnees.Append(Chronometre.Encodage.GetString(e.Octets))
                                                      End SyncLock
                                                  End Sub
            ' Connecter has sent the state request but nothing has answered yet, so the connection
            ' is still in progress. Only a reply moves it to Connecte.
            Assert.Equal(Systeme.EnumConnexion.Connexion_En_Cours, Chronometre.Connexion)
            Assert.True(DecodeurSimule.Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.Connecte))
            Assert.True(Chronometre.EstConnexionEthernet)
            ' The two levels, Demarrer, the date and the time are all sent before any check. The
            ' wait below is satisfied only when a reported state carries the new date and hour 10,
            ' which shows the commands reached the decoder and came back in its state.
            Chronometre.EnvoyerNiveauSTA(35)
            Chronometre.EnvoyerNiveauBOX(65)
            Chronometre.Demarrer()
            Chronometre.EnvoyerDate(New Date(2030, 5, 4))
            Chronometre.EnvoyerHeure(New TimeSpan(0, 10, 20, 30, 0))
            Assert.True(DecodeurSimule.Attendre(Function() Chronometre.Etat.DateHeure.Date = New Date(2030, 5, 4) AndAlso Chronometre.Etat.DateHeure.Hour = 10))
            ' The levels and EnMarche are read from that same reported state, not from the values
            ' sent.
            Assert.Equal({35, 65}, {Chronometre.Etat.NiveauSTA, Chronometre.Etat.NiveauBOX})
            Assert.True(Chronometre.Etat.EnMarche)
            ' Running, the decoder sends its passings; acknowledged, none comes again.
            Dim Passages As New List(Of EventArgsPassage)
            AddHandler Chronometre.PassageRecu, Sub(s, e) Passages.Add(e)
            ' The first passing gets 8000 ms, longer than the default 5000, since it comes from
            ' the decoder's own running and not as a reply.
            Assert.True(DecodeurSimule.Attendre(Function() Passages.Count > 0, 8000))
            ' The clock was set to 10:20:30, so no passing may carry an earlier time.
            Assert.True(New TimeSpan(10, 20, 30) <= Passages(0).Heure)
            Chronometre.Acquitter()
            ' Acquitter has no event of its own; its effect is seen only as the "$OK;AC*" reply
            ' text in the raw data.
            Assert.True(DecodeurSimule.Attendre(Function() Donnees.ToString().Contains("$OK;AC*")))
            ' The count is taken after the acknowledgement. The equality below then expects that
            ' neither the stop nor Repeter brings back any passing.
            Dim Avant As Integer = Passages.Count
            Chronometre.Arreter()
            Chronometre.Repeter()
            Assert.True(DecodeurSimule.Attendre(Function() Not Chronometre.Etat.EnMarche))
            ' The 300 ms pause leaves time for a late passing to arrive; without it the equality
            ' could hold only because the check ran too soon.
            Threading.Thread.Sleep(300)
            Assert.Equal(Avant, Passages.Count)
            Chronometre.FermerConnexion()
            ' FermerConnexion takes effect at once: the state is Deconnecte on the next line
            ' without any wait.
            Assert.Equal(Systeme.EnumConnexion.Deconnecte, Chronometre.Connexion)
        End Using
    End Sub

    <Fact>
    Public Sub Configuration_AllerRetour()
        Using Decodeur As New DecodeurSimule
            ' Recues counts ConfigurationRecue across both connections. That is why the second
            ' Systeme gets its own handler and the wait is for 2.
            Dim Chronometre As Systeme = Connecter(Decodeur), Recues As Integer
            AddHandler Chronometre.ConfigurationRecue, Sub() Recues += 1
            ' Every field is given a value, so the VersChamps comparison below covers each one;
            ' Options combines two flags with Or.
            Dim Ecrite As New ConfigurationDecodeur With {.Options = ConfigurationDecodeur.EnumOption.SynchronisationGPS Or ConfigurationDecodeur.EnumOption.TopSynchronisationTempsCourse,
                .FuseauHoraire = 330, .Protocole = Systeme.EnumProtocole.VelacoomIsoSport, .TopSynchronisationIntervalle = 15, .TopSynchronisationTempsCourse = 615, .TypeBoucle = 1, .TonaliteBoucle = {900, 800, 700, 600, 500}}
            ' Writing the configuration raises ConfigurationRecue once, which the wait for Recues
            ' = 1 relies on.
            Chronometre.EcrireConfiguration(Ecrite)
            Assert.True(DecodeurSimule.Attendre(Function() Recues = 1))
            Chronometre.FermerConnexion()
            ' The read uses a new Systeme, so the compared Configuration must come back from the
            ' decoder rather than from the writer's memory.
            Chronometre = Connecter(Decodeur)
            AddHandler Chronometre.ConfigurationRecue, Sub() Recues += 1
            Chronometre.LireConfiguration()
            Assert.True(DecodeurSimule.Attendre(Function() Recues = 2))
            ' The configurations are compared field by field through VersChamps, not by reference.
            Assert.Equal(Ecrite.VersChamps(), Chronometre.Configuration.VersChamps())
            Chronometre.FermerConnexion()
        End Using
    End Sub

    <Fact>
    Public Sub ModuleEthernet_LireRechercherEcrire()
        Using Decodeur As New DecodeurSimule
            Dim Chronometre As Systeme = Connecter(Decodeur)
            ' Each handler stores its event's arguments; Nothing means that operation has not
            ' finished yet.
            Dim Lu As EventArgsConfigurationModuleEthernet = Nothing, Ecrit As EventArgsConfigurationModuleEthernet = Nothing, Trouves As EventArgsRechercheModuleEthernet = Nothing
            AddHandler Chronometre.LireConfigurationModuleEthernetTerminee, Sub(s, e) Lu = e
            AddHandler Chronometre.EcrireConfigurationModuleEthernetTerminee, Sub(s, e) Ecrit = e
            AddHandler Chronometre.RechercheModuleEthernetTerminee, Sub(s, e) Trouves = e
            Chronometre.LireConfigurationModuleEthernet()
            Assert.True(DecodeurSimule.Attendre(Function() Lu IsNot Nothing))
            Assert.Equal({"127.0.0.1", CStr(Decodeur.Port)}, {Lu.ConfigurationModuleEthernet.IpLocal, CStr(Lu.ConfigurationModuleEthernet.PortDistant)})
            ' Params is set to the address to search before RechercherModuleEthernet starts.
            ' Exactly one module must answer, with the same MAC as the one read.
            Chronometre.Params = "127.0.0.1"
            Chronometre.RechercherModuleEthernet()
            Assert.True(DecodeurSimule.Attendre(Function() Trouves IsNot Nothing))
            Assert.Equal(Lu.ConfigurationModuleEthernet.AdresseMAC, Trouves.Modules.Single().AdresseMAC)
            ' Written, the module restarts on its new address and port, where it answers.
            Dim Nouveau As New ConfigurationIp With {.IpLocal = "127.0.0.2", .IpMasque = "255.0.0.0", .IpPasserelle = "127.0.0.1", .IpDistante = "127.0.0.1", .PortLocal = 2011, .PortDistant = DecodeurSimule.PortLibre()}
            Chronometre.EcrireConfigurationModuleEthernet(Nouveau)
            ' AndAlso reads Ecrit.Succes only once the write event has arrived.
            Assert.True(DecodeurSimule.Attendre(Function() Ecrit IsNot Nothing) AndAlso Ecrit.Succes)
            Chronometre.FermerConnexion()
            Chronometre = Connecter(Decodeur, "127.0.0.2", Nouveau.PortDistant)
            AddHandler Chronometre.LireConfigurationModuleEthernetTerminee, Sub(s, e) Lu = e
            Assert.True(DecodeurSimule.Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.Connecte))
            ' Lu still holds the first read's result; clearing it makes the next wait depend on
            ' the new read.
            Lu = Nothing
            Chronometre.LireConfigurationModuleEthernet()
            Assert.True(DecodeurSimule.Attendre(Function() Lu IsNot Nothing))
            ' The cast to ConfigurationIp lets VersChamps compare the whole written address set,
            ' masks and gateway included.
            Assert.Equal(Nouveau.VersChamps(), CType(Lu.ConfigurationModuleEthernet, ConfigurationIp).VersChamps())
            Chronometre.FermerConnexion()
        End Using
    End Sub

    <Fact>
    Public Sub ModuleEthernet_SansReponse()
        ' No module behind this address: the read and the search end empty-handed.
        Dim Chronometre As New Systeme, Lu As EventArgsConfigurationModuleEthernet = Nothing, Trouves As EventArgsRechercheModuleEthernet = Nothing
        AddHandler Chronometre.LireConfigurationModuleEthernetTerminee, Sub(s, e) Lu = e
        AddHandler Chronometre.RechercheModuleEthernetTerminee, Sub(s, e) Trouves = e
        ' The port is found free just before, so nothing listens there. The read and the search
        ' both start before any wait, and one Attendre waits for both end events.
        Chronometre.OuvrirConnexion("127.0.0.3", DecodeurSimule.PortLibre(), Systeme.EnumProtocole.SyvivexStandard, "", DecodeurSimule.PortLibre())
        Chronometre.LireConfigurationModuleEthernet()
        Chronometre.Params = "127.0.0.3"
        Chronometre.RechercherModuleEthernet()
        Assert.True(DecodeurSimule.Attendre(Function() Lu IsNot Nothing AndAlso Trouves IsNot Nothing))
        Assert.False(Lu.Succes)
        Assert.Empty(Trouves.Modules)
        ' Nothing answered: only the port is there.
        Assert.Equal(Systeme.EnumConnexion.PortCom, Chronometre.Connexion)
        ' FermerConnexion is called even though the link never went past the port.
        Chronometre.FermerConnexion()
    End Sub

    <Fact>
    Public Sub Firmware_AnnulePuisEntier()
        ' The "--miseajour" option starts the DecodeurSimule process in update mode.
        Using Decodeur As New DecodeurSimule("--miseajour")
            ' Progression keeps the last reported percentage. While Annuler is True, the progress
            ' handler itself cancels once 10 is reached.
            Dim Chronometre As Systeme = Connecter(Decodeur), Progression As Integer, Annuler As Boolean = True, Terminee As EventArgsMiseAJourTerminee = Nothing
            AddHandler Chronometre.MiseAJourProgression, Sub(s, e)
                                                            Progression = e.Progression
                                                            If Annuler AndAlso e.Progression >= 10 Then Chronometre.AnnulerMiseAJourFirmware()
                                                        End Sub
            AddHandler Chronometre.MiseAJourTerminee, Sub(s, e) Terminee = e
            ' In update mode the decoder answers no command: only the port is there.
            Assert.True(DecodeurSimule.Attendre(Function() Chronometre.Connexion = Systeme.EnumConnexion.PortCom))
            ' Firmware(200000) holds 200001 bytes. Seed 7 makes the content the same on every run,
            ' and the file goes into the process's own folder.
            Dim Firmware(200000) As Byte, Fichier As String = IO.Path.Combine(Decodeur.Repertoire, "decodeur.bin")
            Call New Random(7).NextBytes(Firmware)
            IO.File.WriteAllBytes(Fichier, Firmware)
            ' Cancelled after its first blocks, the send ends without success.
            Chronometre.MiseAJourFirmware(Fichier)
            Assert.True(DecodeurSimule.Attendre(Function() Terminee IsNot Nothing, 20000))
            Assert.False(Terminee.Succes)
            ' The cancel fires at 10 or more, and the send must stop before 100, so the last
            ' progress stays in 10 to 99.
            Assert.InRange(Progression, 10, 99)
            ' Sent again whole, the decoder has exactly the file.
            Annuler = False
            ' Terminee is cleared so the wait below sees the end of the second send, not the
            ' first.
            Terminee = Nothing
            Chronometre.MiseAJourFirmware(Fichier)
            Assert.True(DecodeurSimule.Attendre(Function() Terminee IsNot Nothing, 20000))
            Assert.True(Terminee.Succes)
            Assert.Equal(100, Progression)
            ' firmware_recu.bin in the process's folder holds what it received. Equal bytes show
            ' the second send delivered the file whole, regardless of the cancelled one.
            Assert.Equal(Firmware, IO.File.ReadAllBytes(IO.Path.Combine(Decodeur.Repertoire, "firmware_recu.bin")))
            Chronometre.FermerConnexion()
        End Using
    End Sub

    <Fact>
    Public Sub Trames_EndommageeOuInconnue()
        ' A frame is read back as it was built; a changed character, a wrong CRC or no frame at all
        ' gives Nothing.
        Dim Texte As String = Trame.Construire("ST", 1, 50, 50, 3, 4, "16/12/2026 10:20:30.400").TrimEnd()
        ' Lire gives back the command "ST" and the fields in the order passed to Construire; only
        ' the first two fields are compared.
        Assert.Equal({"ST", "1", "50"}, {Trame.Lire(Texte).Commande}.Concat(Trame.Lire(Texte).Champs.Take(2)))
        ' Changing 50 to 51 keeps the length but breaks the CRC, so the whole frame is rejected.
        Assert.Null(Trame.Lire(Texte.Replace(";50;", ";51;")))
        Assert.Null(Trame.Lire("$ET*0000"))
        Assert.Null(Trame.Lire("ET"))
        ' Through a link, what is damaged or unknown shows as data but changes nothing; the good frame
        ' that follows in the same datagram makes the decoder connected with its state.
        Using Decodeur As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            Dim Chronometre As New Systeme, NbDonnees As Integer, NbEtats As Integer
            AddHandler Chronometre.DonneesRecues, Sub() NbDonnees += 1
            AddHandler Chronometre.EtatRecu, Sub() NbEtats += 1
            Dim PortLocal As Integer = DecodeurSimule.PortLibre()
            ' Datagrams are sent to PortLocal, the local port given here.
            Chronometre.OuvrirConnexion("127.0.0.1", CType(Decodeur.Client.LocalEndPoint, IPEndPoint).Port, Systeme.EnumProtocole.SyvivexStandard, "127.0.0.1", PortLocal)
            ' One datagram carries the damaged ST frame and an unknown ZZ frame. DonneesRecues
            ' fires once for the datagram, EtatRecu never, and the connection stays in progress.
            Dim Octets() As Byte = Chronometre.Encodage.GetBytes(Texte.Replace(";50;", ";51;") & vbCrLf & Trame.Construire("ZZ", 1))
            Decodeur.Send(Octets, Octets.Length, New IPEndPoint(IPAddress.Loopback, PortLocal))
            Assert.True(DecodeurSimule.Attendre(Function() NbDonnees = 1))
            Assert.Equal(0, NbEtats)
            Assert.Equal(Systeme.EnumConnexion.Connexion_En_Cours, Chronometre.Connexion)
            ' The good frame is cut after 10 characters into two datagrams, with the line end only
            ' in the second. A single EtatRecu then shows the partial frame was held until its end
            ' arrived.
            Octets = Chronometre.Encodage.GetBytes(Texte.Substring(0, 10))
            Decodeur.Send(Octets, Octets.Length, New IPEndPoint(IPAddress.Loopback, PortLocal))
            Octets = Chronometre.Encodage.GetBytes(Texte.Substring(10) & vbCrLf)
            Decodeur.Send(Octets, Octets.Length, New IPEndPoint(IPAddress.Loopback, PortLocal))
            Assert.True(DecodeurSimule.Attendre(Function() NbEtats = 1))
            Assert.Equal(Systeme.EnumConnexion.Connecte, Chronometre.Connexion)
            Chronometre.FermerConnexion()
        End Using
    End Sub

End Class
