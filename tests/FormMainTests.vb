Imports System.IO
Imports System.Net
Imports System.Reflection
Imports DecoderSettings
Imports Syvivex.Chronometre
Imports Tests.ThreadUi

''' <summary>
''' FormMain as the program creates it, alone and against the decoder stand-in.
''' </summary>
<Collection("Decodeur")>
Public Class FormMainTests

    ''' <summary>
    ''' The data folder that holds Settings.xml, Trace.txt and the daily logs read by these tests.
    ''' </summary>
    Private Shared ReadOnly Donnees As String = Syvivex.Fonctions.Fichier.ObtenirRepertoireData()

    <Fact>
    Public Sub Demarrage_TitreLanguesPortsEtReglages()
        ' Saved settings with destination port 2100 and protocol 5.
        AvecFormMain(ReglagesIp(2100, 5), Sub(F)
            Assert.Equal("DecoderSettings (1.0.0) - Syvivex", F.Text)
            Dim Langues = F.tsmiLangue.DropDownItems.Cast(Of ToolStripItem)()
            ' Each item's Text followed by its Tag, the language code; English is item 1, which
            ' Langue_AnglaisGardeDansLesReglages clicks.
            Assert.Equal({"Français fr", "English en"}, Langues.Select(Function(I) I.Text & " " & CStr(I.Tag)))
            Assert.All(Langues.Concat({F.tsmiLangue}), Sub(I) Assert.NotNull(I.Image))
            ' The serial list is filled at start from the same call used as the reference here.
            Assert.Equal(Connexion.SerialPort.PortsDisponibles(False), F.cbPortSerie.Items.Cast(Of String))
            Assert.NotNull(F.pbLogo.Image)
            ' The saved settings, in French.
            Assert.Equal("True 127.0.0.1 2100 Velacoom IsoSport Langue", String.Join(" ", F.rbAdresseIp.Checked, F.ipAdresse.Value, F.numPortDestination.Value, F.cbProtocole.Text, F.tsmiLangue.Text))
        End Sub)
    End Sub

    <Fact>
    Public Sub Langue_AnglaisGardeDansLesReglages()
        AvecFormMain(ReglagesIp(2100), Sub(F)
            ' Index 4 is read back below from the saved settings as protocol 4.
            F.cbProtocole.SelectedIndex = 4
            ' 90 minutes is the offset shown as "GMT +01:30".
            F.cbConfigurationFuseauHoraire.SelectedValue = 90
            F.tsmiLangue.DropDownItems(1).PerformClick()
            Assert.Equal({"Language", "Connect", "Serial port :", "Commands"}, {F.tsmiLangue.Text, F.btConnecter.Text, F.rbPortSerie.Text, F.tpCommandes.Text})
            ' The lists, made again in English, keep what was chosen in them.
            Assert.Equal({"CP540 WP27", "GMT +01:30"}, {F.cbProtocole.Text, F.cbConfigurationFuseauHoraire.Text})
            ' Closing the form writes the settings, so Parametres.Lire sees the language and
            ' protocol chosen.
            F.Close()
            Assert.Equal("en 4", Parametres.Lire().Langue & " " & Parametres.Lire().Protocole)
        End Sub)
    End Sub

    <Fact>
    Public Sub Reglages_EcritsALaFermetureRelusAuDemarrage()
        ' Snapshot of the link fields; the first value is rbPortSerie, so False means IP.
        Dim Champs As Func(Of FormMain, String) = Function(F) String.Join(" ", F.rbPortSerie.Checked, F.ipAdresse.Value, F.numPortDestination.Value, F.numPortLocal.Value, F.cbProtocole.SelectedValue)
        ' With Nothing, AvecFormMain deletes Settings.xml and writes none, so the form starts on
        ' its defaults.
        AvecFormMain(Nothing, Sub(F)
            ' No file gives the defaults, and so does a broken one.
            Assert.Equal("True 192.168.0.10 2008 2008 2", Champs(F))
            F.rbAdresseIp.Checked = True
            F.ipAdresse.Value = IPAddress.Parse("127.0.0.9")
            F.numPortDestination.Value = 3001
            F.numPortLocal.Value = 3002
            F.cbProtocole.SelectedValue = 4
            ' Closing saves these values, and the new instance made by Demarrer reads them back.
            F.Close()
            Assert.Equal("False 127.0.0.9 3001 3002 4", Champs(Demarrer()))
            ' The second instance is closed, so the next Demarrer builds a form that reads the
            ' broken file.
            Demarrer().Close()
            ' A truncated XML document; the form falls back to the defaults, and AvecFormMain puts
            ' back the earlier file afterwards.
            File.WriteAllText(Path.Combine(Donnees, "Settings.xml"), "<Parametres><AddresseIP>")
            Assert.Equal("True 192.168.0.10 2008 2008 2", Champs(Demarrer()))
        End Sub)
    End Sub

    <Fact>
    Public Sub PortSerieOuIp_ChampsEtRafraichir()
        ' Negating the three IP fields makes all five entries True in serial mode and all False in
        ' IP mode.
        Dim Serie As Func(Of FormMain, Boolean()) = Function(F) {F.cbPortSerie.Enabled, F.btRafraichirPortSerie.Enabled, Not F.ipAdresse.Enabled, Not F.numPortDestination.Enabled, Not F.numPortLocal.Enabled}
        AvecFormMain(Nothing, Sub(F)
            Assert.All(Serie(F), Sub(Actif) Assert.True(Actif))
            F.rbAdresseIp.Checked = True
            Assert.All(Serie(F), Sub(Actif) Assert.False(Actif))
            F.rbPortSerie.Checked = True
            ' Emptying the list first shows that the refresh button fills it again.
            F.cbPortSerie.Items.Clear()
            F.btRafraichirPortSerie.PerformClick()
            Assert.Equal(Connexion.SerialPort.PortsDisponibles(False), F.cbPortSerie.Items.Cast(Of String))
        End Sub)
    End Sub

    <Fact>
    Public Sub Erreurs_DansLaTrace()
        ' A fresh GUID as the message, so only this run's entry in a trace that may hold older
        ' ones matches.
        Dim Marque As String = Guid.NewGuid().ToString(), Trace As String = Path.Combine(Donnees, "Trace.txt")
        AvecFormMain(Nothing, Sub(F)
            ' An exception unhandled on the form's message loop goes through EcrireException.
            AddHandler F.lblConnecter.Paint, Sub() Throw New ArgumentException(Marque)
            ' Invalidate only schedules the Paint, which runs while Verifier waits.
            F.lblConnecter.Invalidate()
            Verifier(Function() File.Exists(Trace) AndAlso File.ReadAllText(Trace).Contains("ArgumentException: " & Marque))
        End Sub)
    End Sub

    <Fact>
    Public Sub Connexion_DonneesJournalEtDeconnexion()
        AvecDecodeur(Sub(F, Decodeur)
            ' A state frame in the log shows the decoder has answered.
            Verifier(Function() F.txtLog.Text.Contains("$ST;"))
            Assert.Equal({"Déconnecter", ""}, {F.btConnecter.Text, F.lblConnecter.Text})
            Assert.True(F.Timer1.Enabled AndAlso F.gbConfigurationIP.Enabled)
            ' The line, with the time it came, in the day's log.
            Dim Journal As String = File.ReadAllText(Path.Combine(Donnees, "Donnees " & Date.Today.ToString("yyyy-MM-dd") & ".log"))
            ' The frame text is escaped because it holds $ and *, and it must follow a time with
            ' milliseconds.
            Assert.Matches("\d\d:\d\d:\d\d\.\d\d\d " & Text.RegularExpressions.Regex.Escape(F.txtLog.Lines(0)), Journal)
            F.btConnecter.PerformClick()
            ' Disconnecting also clears the log box.
            Assert.Equal({"Connecter", "", ""}, {F.btConnecter.Text, F.lblConnecter.Text, F.txtLog.Text})
            Assert.False(F.Timer1.Enabled OrElse F.btDemarrer.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub Connexion_SansReponseSeDeconnecte_SansPortSerieRien()
        ' A free port has no listener, so the link stays waiting for an answer.
        AvecFormMain(ReglagesIp(DecodeurSimule.PortLibre()), Sub(F)
            ' While no decoder has answered, the button reads Déconnecter, and so it closes the link.
            F.btConnecter.PerformClick()
            ' The two states are compared by their enum names.
            Assert.Equal({"Connexion_En_Cours", "Déconnecter"}, {F.Chronometre.Connexion.ToString, F.btConnecter.Text})
            F.btConnecter.PerformClick()
            Assert.Equal({"Deconnecte", "Connecter"}, {F.Chronometre.Connexion.ToString, F.btConnecter.Text})
            Assert.False(F.Timer1.Enabled)
            ' A serial link with no port chosen opens nothing.
            F.rbPortSerie.Checked = True
            ' With the list empty, no port is chosen.
            F.cbPortSerie.Items.Clear()
            F.btConnecter.PerformClick()
            Assert.Equal({"Deconnecte", "Connecter"}, {F.Chronometre.Connexion.ToString, F.btConnecter.Text})
            Assert.False(F.Timer1.Enabled)
        End Sub)
    End Sub

    <Fact>
    Public Sub Commandes_EtatNiveauxEtEtatAuto()
        AvecDecodeur(Sub(F, Decodeur)
            ' Levels from the decoder are not sent back; a user's are.
            Verifier(Function() F.numNiveauSTA.Value = 50 AndAlso F.numNiveauBOX.Value = 50)
            Assert.Matches("^Bruit \(STA\) : \d+$", F.lblBruitBoucleSTA.Text)
            F.numNiveauSTA.Value = 35
            F.numNiveauBOX.Value = 65
            F.btDemarrer.PerformClick()
            Verifier(Function() F.Chronometre.Etat.EnMarche AndAlso F.Chronometre.Etat.NiveauBOX = 65)
            ' No NS;50 frame shows the decoder's own levels were not sent back; the user's 35 and
            ' 65 go out once each at start.
            Assert.Equal({0, 1, 1}, {Recues(Decodeur, "NS;50"), Recues(Decodeur, "NS;35"), Recues(Decodeur, "NB;65")})
            F.btAcquitter.PerformClick()
            F.btRepeter.PerformClick()
            F.btArreter.PerformClick()
            Verifier(Function() F.txtLog.Text.Contains("$OK;AC*") AndAlso Recues(Decodeur, "RE") = 1 AndAlso Not F.Chronometre.Etat.EnMarche)
            F.btEffacer.PerformClick()
            Assert.Equal("", F.txtLog.Text)
            ' The state is asked by hand, and each second while ticked.
            F.btEtat.PerformClick()
            Verifier(Function() F.txtLog.Text.Contains("$ST;"))
            Dim Etats As Integer = Recues(Decodeur, "ET")
            F.chkEtatAuto.Checked = True
            ' At least three more ET frames within Verifier's 5000 ms, at one per second.
            Verifier(Function() Recues(Decodeur, "ET") >= Etats + 3)
            F.chkEtatAuto.Checked = False
            Etats = Recues(Decodeur, "ET")
            ' A condition that is never true simply waits 1500 ms while events run, long enough
            ' for at least one more frame if the timer were still on.
            DecodeurSimule.Attendre(Function() False, 1500)
            Assert.Equal(Etats, Recues(Decodeur, "ET"))
        End Sub)
    End Sub

    <Fact>
    Public Sub DateHeure_DuPCOuChoisie()
        AvecDecodeur(Sub(F, Decodeur)
            F.btEnvoyerHeureDecodeur.PerformClick()
            F.btEnvoyerDateDecodeur.PerformClick()
            Verifier(Function() Recues(Decodeur, "DA") = 1 AndAlso F.Chronometre.Etat.DateHeure.Date = Date.Today)
            ' With the PC's time, the stored date-time lies within the last five seconds.
            Assert.InRange(F.Chronometre.Etat.DateHeure, Date.Now.AddSeconds(-5), Date.Now)
            F.rbHeurePersonalise.Checked = True
            F.rbDatePersonalise.Checked = True
            F.dtHeurePersonnalise.Value = Date.Today.Add(New TimeSpan(10, 20, 30))
            F.dtDatePersonnalise.Value = New Date(2030, 5, 4)
            F.btEnvoyerHeureDecodeur.PerformClick()
            F.btEnvoyerDateDecodeur.PerformClick()
            ' 4 May 2030 goes out as day/month/year, "04/05/2030".
            Verifier(Function() Recues(Decodeur, "DA;04/05/2030") = 1 AndAlso F.Chronometre.Etat.DateHeure.Date = New Date(2030, 5, 4))
            ' The chosen time goes out with milliseconds.
            Assert.Equal(1, Recues(Decodeur, "HE;10:20:30.000"))
        End Sub)
    End Sub

    <Fact>
    Public Sub DecodeursDistants_RFIDPuisCinqClics()
        AvecDecodeur(Sub(F, Decodeur)
            ' A CP540 protocol shows the RFID remote in place of the date and time.
            Assert.True(F.gbDecodeurDistantRFID.Visible AndAlso Not F.gbDateHeureDecodeur.Visible)
            F.cbProtocoleRFID.SelectedValue = CInt(Systeme.EnumProtocole.DistantCp540wp27)
            ' The channel applies only to DistantSyvivex, not to DistantCp540wp27.
            Assert.False(F.numCanalRFID.Enabled)
            F.cbProtocoleRFID.SelectedValue = CInt(Systeme.EnumProtocole.DistantSyvivex)
            Assert.True(F.numCanalRFID.Enabled)
            F.numCanalRFID.Value = 3
            F.cbAntenneRFID.SelectedValue = 25
            F.btProtocoleRFID.PerformClick()
            F.btAntenneRFID.PerformClick()
            ' Five quick clicks on the commands' group show the other remote and its hidden button.
            Assert.False(F.gbDecodeurDistant.Visible)
            For Clic As Integer = 1 To 5
                ' OnClick is protected, so reflection raises the group box's Click five times in a
                ' row.
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(F.gbCommandesDecodeur, {EventArgs.Empty})
            Next
            Assert.True(F.gbDecodeurDistant.Visible AndAlso F.btEnvoyerNiveauBoucleDistant.Visible AndAlso Not F.gbDecodeurDistantRFID.Visible)
            F.cbBoucleDistant.SelectedValue = 5
            For Each Bouton As Button In {F.btEnvoyerBoucleDistant, F.btEnvoyerNiveauBoucleDistant, F.btEnvoyerNiveauBoucleDistant1, F.btEnvoyerNiveauBoucleDistant2, F.btEnvoyerGps}
                Bouton.PerformClick()
            Next
            ' Each reply in the log shows that one button's command was answered: RP with channel
            ' 3, RA with antenna 25, BD with loop 5, and ND numbered 0 to 2.
            Verifier(Function() {"$OK;RP;6;3*", "$OK;RA;25*", "$OK;BD;5*", "$OK;ND;0*", "$OK;ND;1*", "$OK;ND;2*", "$OK;GP*"}.All(Function(Reponse) F.txtLog.Text.Contains(Reponse)))
            ' Disconnecting hides the remote again.
            F.btConnecter.PerformClick()
            Assert.False(F.gbDecodeurDistant.Visible)
        End Sub, Systeme.EnumProtocole.CP540WP26)
    End Sub

End Class
