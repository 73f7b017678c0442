' Runs the main window of a tool that drives a decoder through the Chronometre object: it opens or
' closes a serial or IP link, turns buttons, checkboxes and numeric fields into commands, and
' shows the state, configuration and raw data that come back. Replies arrive as Chronometre
' events, and each handler re-posts itself to the UI thread with BeginInvoke before touching
' controls; errors there are only traced through EcrireException. Initialisation must run first:
' it reads _MesParametres, which ChangerLangue needs for the culture and FormMain_FormClosing
' writes back, and it fills the lists that LireParametres then selects in. _TonaliteBoucle is
' shared by the loop tone list, its numeric field and the configuration read and write, while
' _Buffer keeps an incomplete received line between calls. Writing the Ethernet module's IP
' settings is sequenced by two flags and the ends of frmPatienter's waits: write, then reconnect
' with the new address and read the configuration again.
Imports System.Net

Imports Syvivex
Imports Syvivex.Chronometre

Partial Public Class FormMain
  Inherits Form

  ''' <summary>
  ''' Historise et écrit l'exception
  ''' </summary>
  Public Sub EcrireException(ex As Exception, Optional AfficherMessageBox As Boolean = False)
    ' The exception is always traced; the box is only shown when the caller asks for it, and every
    ' Chronometre event handler below calls without the flag, so their errors are only traced.
    TraceApp.Ecrire(ex)
    If AfficherMessageBox = True Then
      ' The box holds two localized lines, a blank line, then the name of the method that threw,
      ' the message and the stack trace.
      MessageBox.Show(My.Resources.lang.MsgErreurSurvenue & vbCrLf & My.Resources.lang.MsgErreurSurvenue2 & vbCrLf & vbCrLf & ex.TargetSite.Name & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End If
  End Sub
  ''' <summary>
  ''' Affiche la langue disponible
  ''' </summary>
  Private Sub AfficherLanguesDisponible()
    Dim I As Integer
    ' The codes and the display names are indexed with the same I, so the two arrays are taken as
    ' parallel: NomLangue(I) is the label of the culture Langue(I).
    Dim Langue() As String = Syvivex.Fonctions.Langue.ObtenirLangues
    Dim NomLangue() As String = Syvivex.Fonctions.Langue.ObtenirNomLangues
    Dim MyImage As Bitmap, MyTmiLangue As ToolStripMenuItem
    ' Clearing first lets this run again without doubling the menu entries.
    tsmiLangue.DropDownItems.Clear()
    For I = 0 To NomLangue.Length - 1
      Try
        ' A culture whose flag resource lookup throws still gets a menu entry, only without an
        ' image.
        MyImage = My.Resources.ResourceManager.GetObject(Syvivex.Fonctions.Langue.ObtenirNomFichierDrapeau(Langue(I)))
      Catch ex As Exception
        MyImage = Nothing
      End Try
      MyTmiLangue = New ToolStripMenuItem(NomLangue(I), MyImage, AddressOf Langue_Click)
      ' The Tag carries the culture code that Langue_Click stores into _MesParametres.Langue.
      MyTmiLangue.Tag = Langue(I)
      tsmiLangue.DropDownItems.Add(MyTmiLangue)
    Next
  End Sub
  ''' <summary>
  ''' Change la langue
  ''' </summary>
  Private Sub ChangerLangue()
    Dim MyImage As Bitmap
    ' _MesParametres.Langue must already hold the wanted code, which is why Langue_Click stores it
    ' before calling here and Initialisation reads the settings first.
    My.Application.ChangeUICulture(_MesParametres.Langue)
    ' Handlers that come back from the decoder's threads through BeginInvoke run in those threads'
    ' culture, so the strings are asked in this one.
    My.Resources.lang.Culture = My.Application.UICulture
    Try
      MyImage = My.Resources.ResourceManager.GetObject(Syvivex.Fonctions.Langue.ObtenirNomFichierDrapeau(_MesParametres.Langue))
    Catch ex As Exception
      MyImage = Nothing
    End Try
    ' The menu head shows the flag of the current language; with no flag found it shows none.
    tsmiLangue.Image = MyImage
    ' Rebuilding the texts also rebinds every list's DataSource, which resets their selections;
    ' callers that must keep them restore them afterwards.
    AfficherTexteCulture()
  End Sub
  ''' <summary>
  ''' Click sur une langue
  ''' </summary>
  Private Sub Langue_Click(sender As Object, e As EventArgs)
    _MesParametres.Langue = DirectCast(sender, ToolStripMenuItem).Tag.ToString
    ' The lists are made again in the new language, in the same order, so each keeps its place.
    Dim MyListes() As ComboBox = {cbProtocole, cbBoucleDistant, cbProtocoleRFID, cbAntenneRFID, cbConfigurationFuseauHoraire, cbConfigurationProtocole, cbConfigurationTypeBoucle, cbConfigurationTonaliteBoucle}
    ' Indexes are captured before the rebuild. For example, B05 in cbBoucleDistant is index 4 and
    ' is index 4 again afterwards; this also undoes the SelectedValue = 0 that
    ' AfficherTexteCulture forces on the time zone and tone lists. An index of -1 (nothing chosen)
    ' is put back as -1.
    Dim MyChoix() As Integer = MyListes.Select(Function(MyListe) MyListe.SelectedIndex).ToArray
    ChangerLangue()
    For I As Integer = 0 To MyListes.Length - 1
      MyListes(I).SelectedIndex = MyChoix(I)
    Next
  End Sub
  ''' <summary>
  ''' Initialisation
  ''' </summary>
  Private Sub Initialisation()
    ' Chronometre is created first because AfficherTexteCulture and AfficherConnexion read its
    ' Connexion state.
    Chronometre = New Systeme
    ' Starting the previous click at now means the first click on gbCommandesDecodeur counts as
    ' quick only if it comes within a second of start-up.
    DateClicPrecedent = DateTime.Now
    DateClic = DateTime.MinValue
    _Buffer = New System.Text.StringBuilder
    _DerniereConfigurationIp = Nothing
    _DerniereConfigurationModuleEthernet = Nothing
    AfficherLanguesDisponible()
    ' Ports are listed before LireParametres, which can only select the saved port if it is
    ' already in the list.
    AfficherPortSerie()
    ' Settings are read before ChangerLangue (which needs .Langue) and ChangerLangue fills
    ' cbProtocole before LireParametres selects the saved protocol in it.
    _MesParametres = Parametres.Lire
    ChangerLangue()
    LireParametres()
    ' The logo is resized to the box's designed size; the box then takes the image's actual size
    ' and is moved so its right edge lines up with tcMenu's.
    _MonLogo = Syvivex.Fonctions.Image.Redimensionner(My.Resources.Logo, pbLogo.Size, True, Drawing2D.InterpolationMode.Default)
    pbLogo.Image = _MonLogo
    pbLogo.Size = New Size(_MonLogo.Width, _MonLogo.Height)
    pbLogo.Left = tcMenu.Left + tcMenu.Width - pbLogo.Width
    dtDatePersonnalise.Value = DateTime.Today
    ' The date and time group is the default view; the remote groups are shown only by the CP540
    ' protocols in OuvrirConnexion or by the hidden click sequence on gbCommandesDecodeur.
    gbDateHeureDecodeur.Visible = True
    gbDecodeurDistant.Visible = False
    gbDecodeurDistantRFID.Visible = False
    AfficherConnexion()
    _NbClics = 0
    _LireConfigurationChronometre = False
    _EcrireConfigurationModuleEthernet = False
    Chronometre.Params = _MesParametres.Params
  End Sub

  ''' <summary>
  ''' Settings are saved from the controls before the link is closed.
  ''' </summary>
  Private Sub FormMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    EcrireParametres()
    Chronometre.FermerConnexion()
  End Sub
  ''' <summary>
  ''' Afficher la texte de la culture
  ''' </summary>
  Private Sub AfficherTexteCulture()
    ' One list is reused for every combo box; each gets its own array from ToArray, so clearing
    ' the list afterwards leaves the bound boxes untouched.
    Dim MyList As New List(Of Controles.IntItem)
    ' Version.ToString(3) keeps major, minor and build, dropping the revision.
    Text = My.Application.Info.AssemblyName & " (" & My.Application.Info.Version.ToString(3) & ") - " & My.Application.Info.CompanyName
    tsmiOptions.Text = My.Resources.lang.Options
    tsmiMiseJourDecodeur.Text = My.Resources.lang.MiseJourDecodeur
    tsmiLangue.Text = My.Resources.lang.Langue
    gbConnexion.Text = My.Resources.lang.Connexion
    rbPortSerie.Text = My.Resources.lang.PortSerie & " :"
    rbAdresseIp.Text = My.Resources.lang.AdresseIP & " :"
    lblPortDestination.Text = My.Resources.lang.PortDestination & " :"
    lblPortLocal.Text = My.Resources.lang.PortLocal & " :"
    lblProtocole.Text = My.Resources.lang.Protocole & " :"
    MyList.Clear()
    ' Items carry the protocol enum value as Id, and OuvrirConnexion casts SelectedValue back to
    ' that enum.
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.SyvivexStandard, Systeme.ListeProtocole(Systeme.EnumProtocole.SyvivexStandard)))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.SyvivexUsbV2012, Systeme.ListeProtocole(Systeme.EnumProtocole.SyvivexUsbV2012)))
    ' This entry reuses the SyvivexStandard Id. Setting SelectedValue to that Id selects the
    ' first matching item, never this one.
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.SyvivexStandard, "Syvivex Distant (9600)"))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.CP540WP26, Systeme.ListeProtocole(Systeme.EnumProtocole.CP540WP26)))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.CP540WP27, Systeme.ListeProtocole(Systeme.EnumProtocole.CP540WP27)))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.VelacoomIsoSport, Systeme.ListeProtocole(Systeme.EnumProtocole.VelacoomIsoSport)))
    cbProtocole.ValueMember = "Id"
    cbProtocole.DisplayMember = "Valeur"
    cbProtocole.DataSource = MyList.ToArray
    ' This also runs on a language change while linked, so the button text follows the current
    ' link state instead of assuming it is closed.
    If Chronometre.Connexion = Systeme.EnumConnexion.Deconnecte Then
      btConnecter.Text = My.Resources.lang.Connecter
    Else
      btConnecter.Text = My.Resources.lang.Deconnecter
    End If
    lblConnecter.Text = ""
    tpCommandes.Text = My.Resources.lang.Commandes
    gbCommandesDecodeur.Text = My.Resources.lang.Commandes
    lblNiveauSTA.Text = My.Resources.lang.Niveau & " (STA) :"
    lblNiveauBOX.Text = My.Resources.lang.Niveau & " (BOX) :"
    chkEtatAuto.Text = My.Resources.lang.EtatAuto
    gbDateHeureDecodeur.Text = My.Resources.lang.DateHeure
    rbHeurePC.Text = My.Resources.lang.HeurePC
    btEnvoyerHeureDecodeur.Text = My.Resources.lang.Envoyer
    rbDatePC.Text = My.Resources.lang.DatePC
    btEnvoyerDateDecodeur.Text = My.Resources.lang.Envoyer
    gbDecodeurDistant.Text = My.Resources.lang.DecodeurDistant
    lblBoucleDistant.Text = My.Resources.lang.Boucle & " :"
    MyList.Clear()
    For I As Integer = 1 To 16
      ' Ids are the loop numbers 1 to 16, labels are padded to two digits: I = 7 gives "B07";
      ' btEnvoyerBoucleDistant_Click sends the Id.
      MyList.Add(New Controles.IntItem(I, "B" & I.ToString("D2")))
    Next
    cbBoucleDistant.ValueMember = "Id"
    cbBoucleDistant.DisplayMember = "Valeur"
    cbBoucleDistant.DataSource = MyList.ToArray
    btEnvoyerBoucleDistant.Text = My.Resources.lang.Envoyer
    lblNiveauBoucleDistant.Text = My.Resources.lang.Niveau & " (" & My.Resources.lang.Pas10 & ") :"
    btEnvoyerNiveauBoucleDistant.Text = My.Resources.lang.Envoyer
    btEnvoyerNiveauBoucleDistant1.Text = My.Resources.lang.Envoyer & " (1)"
    btEnvoyerNiveauBoucleDistant2.Text = My.Resources.lang.Envoyer & " (2)"
    lblEnvoyerGps.Text = "GPS :"
    btEnvoyerGps.Text = My.Resources.lang.Envoyer
    gbDecodeurDistantRFID.Text = My.Resources.lang.DecodeurDistant & " (RFID)"
    lblProtocoleRFID.Text = My.Resources.lang.Protocole & " :"
    MyList.Clear()
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.DistantSyvivex, My.Resources.lang.DistantSyvivex))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.DistantCp540wp26, My.Resources.lang.DistantCP540WP26))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.DistantCp540wp27, My.Resources.lang.DistantCP540WP27))
    cbProtocoleRFID.ValueMember = "Id"
    cbProtocoleRFID.DisplayMember = "Valeur"
    cbProtocoleRFID.DataSource = MyList.ToArray
    btProtocoleRFID.Text = My.Resources.lang.Envoyer
    lblCanalRFID.Text = My.Resources.lang.Canal & " :"
    lblAntenneRFID.Text = My.Resources.lang.Antenne & " :"
    MyList.Clear()
    ' The Id is what btAntenneRFID_Click sends, not the number shown; choosing "4" sends 25.
    MyList.Add(New Controles.IntItem(23, "1"))
    MyList.Add(New Controles.IntItem(24, "2"))
    MyList.Add(New Controles.IntItem(25, "4"))
    cbAntenneRFID.ValueMember = "Id"
    cbAntenneRFID.DisplayMember = "Valeur"
    cbAntenneRFID.DataSource = MyList.ToArray
    btAntenneRFID.Text = My.Resources.lang.Envoyer
    lblBruitBoucleSTA.Text = My.Resources.lang.Bruit & " (STA) : "
    lblBruitBoucleBOX.Text = My.Resources.lang.Bruit & " (BOX) : "
    tpConfiguration.Text = My.Resources.lang.Configuration
    gbConfiguration.Text = My.Resources.lang.Configuration
    chkConfigurationTempsCourseHeureDecodeur.Text = My.Resources.lang.TempsCourseHeureDecodeur
    chkConfigurationSynchronisationGPS.Text = My.Resources.lang.SynchronisationGPS
    lblConfigurationFuseauHoraire.Text = My.Resources.lang.FuseauHoraire & " (hh : mm) : "
    MyList.Clear()
    ' Ids are offsets in minutes, every 30 from 0 to 1410, so 48 entries: I = 330 gives 5 h 30 and
    ' the label "GMT +05:30", the last one "GMT +23:30".
    For I As Integer = 0 To 23 * 60 + 30 Step 30
      With TimeSpan.FromMinutes(I)
        MyList.Add(New Controles.IntItem(I, "GMT +" & .Hours.ToString("D2") & ":" & .Minutes.ToString("D2")))
      End With
    Next
    cbConfigurationFuseauHoraire.ValueMember = "Id"
    cbConfigurationFuseauHoraire.DisplayMember = "Valeur"
    cbConfigurationFuseauHoraire.DataSource = MyList.ToArray
    cbConfigurationFuseauHoraire.SelectedValue = 0
    chkConfigurationConnexionDistantLiaisonSerie.Text = My.Resources.lang.DecodeurDistantLiaisonSerie
    chkConfigurationConnexionDistantLiaisonOptique.Text = My.Resources.lang.DecodeurDistantLiaisonOptique
    chkConfigurationImpressionImprimante.Text = My.Resources.lang.ImpressionImprimanteSerie
    chkConfigurationDetecterNiveauMaximum.Text = My.Resources.lang.DetecterTranspondeurNiveauMaximum
    lblConfigurationProtocole.Text = My.Resources.lang.Protocole & " :"
    MyList.Clear()
    ' The order differs from cbProtocole, but AfficherConfiguration selects by enum value, so the
    ' order does not matter to it.
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.SyvivexUsbV2012, Systeme.ListeProtocole(Systeme.EnumProtocole.SyvivexUsbV2012)))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.SyvivexStandard, Systeme.ListeProtocole(Systeme.EnumProtocole.SyvivexStandard)))
    MyList.Add(New Controles.IntItem(Systeme.EnumProtocole.VelacoomIsoSport, Systeme.ListeProtocole(Systeme.EnumProtocole.VelacoomIsoSport)))
    cbConfigurationProtocole.ValueMember = "Id"
    cbConfigurationProtocole.DisplayMember = "Valeur"
    cbConfigurationProtocole.DataSource = MyList.ToArray
    chkConfigurationTopSynchronisationIntervalle.Text = My.Resources.lang.TopSynchronisationIntervalle & " (mm)"
    chkConfigurationTopSynchronisationTempsCourse.Text = My.Resources.lang.TopSynchronisationTempsCourse & " (hh : mm)"
    lblConfigurationTypeBoucle.Text = My.Resources.lang.TypeBoucle & " :"
    MyList.Clear()
    MyList.Add(New Controles.IntItem(0, My.Resources.lang.BouclePassive))
    MyList.Add(New Controles.IntItem(1, My.Resources.lang.BoucleActive))
    cbConfigurationTypeBoucle.ValueMember = "Id"
    cbConfigurationTypeBoucle.DisplayMember = "Valeur"
    cbConfigurationTypeBoucle.DataSource = MyList.ToArray
    lblConfigurationTonaliteBoucle.Text = My.Resources.lang.TonaliteBoucles & " (Hz) : "
    MyList.Clear()
    ' Each Id is used as an index into _TonaliteBoucle by the two tone handlers, so that array
    ' needs one entry per Id, 0 to 4.
    MyList.Add(New Controles.IntItem(0, "STA"))
    MyList.Add(New Controles.IntItem(1, "BOX"))
    MyList.Add(New Controles.IntItem(2, "MAN"))
    MyList.Add(New Controles.IntItem(3, "CEL"))
    MyList.Add(New Controles.IntItem(4, "BXX"))
    cbConfigurationTonaliteBoucle.ValueMember = "Id"
    cbConfigurationTonaliteBoucle.DisplayMember = "Valeur"
    cbConfigurationTonaliteBoucle.DataSource = MyList.ToArray
    ' Selecting STA loads its stored tone into numConfigurationTonaliteBoucle through the
    ' SelectedValueChanged handler.
    cbConfigurationTonaliteBoucle.SelectedValue = 0
    btConfigurationLire.Text = My.Resources.lang.Lire
    btConfigurationEcrire.Text = My.Resources.lang.Ecrire
    gbConfigurationIP.Text = My.Resources.lang.ConfigurationIP
    lblConfigurationAdresseIP.Text = My.Resources.lang.AdresseIP & " :"
    lblConfigurationMasque.Text = My.Resources.lang.Masque & " :"
    lblConfigurationPasserelle.Text = My.Resources.lang.Passerelle & " :"
    lblConfigurationHoteDistant.Text = My.Resources.lang.HoteDistant & " :"
    lblConfigurationPortDistant.Text = My.Resources.lang.PortDestination & " :"
    lblConfigurationPortLocal.Text = My.Resources.lang.PortLocal & " :"
    btConfigurationIpEcrire.Text = My.Resources.lang.Ecrire
    ttInfoBulle.SetToolTip(btDemarrer, My.Resources.lang.Demarrer)
    ttInfoBulle.SetToolTip(btArreter, My.Resources.lang.Arreter)
    ttInfoBulle.SetToolTip(btEtat, My.Resources.lang.Etat)
    ttInfoBulle.SetToolTip(btAcquitter, My.Resources.lang.Acquitter)
    ttInfoBulle.SetToolTip(btRepeter, My.Resources.lang.Repeter)
    ttInfoBulle.SetToolTip(btEffacer, My.Resources.lang.Effacer)
  End Sub
  ''' <summary>
  ''' Affiche les ports séries
  ''' </summary>
  Private Sub AfficherPortSerie()
    ' A port chosen before the refresh is kept if it is still listed; otherwise the first port is
    ' taken, and with no port at all nothing is selected.
    Dim MyPort As String
    If cbPortSerie.SelectedItem IsNot Nothing Then
      MyPort = cbPortSerie.SelectedItem.ToString
    Else
      MyPort = Nothing
    End If
    cbPortSerie.Items.Clear()
    cbPortSerie.Items.AddRange(Connexion.SerialPort.PortsDisponibles(False))
    If MyPort IsNot Nothing AndAlso cbPortSerie.Items.Contains(MyPort) = True Then
      cbPortSerie.SelectedItem = MyPort
    Else
      If cbPortSerie.Items.Count > 0 Then cbPortSerie.SelectedIndex = 0
    End If
  End Sub
  ''' <summary>
  ''' Lire les paramètres
  ''' </summary>
  Private Sub LireParametres()
    ' The radio buttons drive which connection fields are enabled through
    ' rbPortSerie_CheckedChanged.
    With _MesParametres
      If .UtiliserPortCom = True Then
        rbPortSerie.Checked = True
      Else
        rbAdresseIp.Checked = True
      End If
      ' A saved port that is no longer present falls back to the first available port.
      If cbPortSerie.Items.Contains(.PortSerie) Then
        cbPortSerie.SelectedItem = .PortSerie
      Else
        If cbPortSerie.Items.Count > 0 Then cbPortSerie.SelectedIndex = 0
      End If
      ' The stored text must be an address IPAddress.Parse accepts, otherwise it throws from here.
      ipAdresse.Value = System.Net.IPAddress.Parse(.AddresseIP)
      numPortDestination.Value = .PortDestination
      numPortLocal.Value = .PortLocal
      ' This needs cbProtocole already bound by ChangerLangue; when several items share the Id,
      ' the first one is selected.
      cbProtocole.SelectedValue = .Protocole
    End With
  End Sub
  ''' <summary>
  ''' Ecrire les paramètres
  ''' </summary>
  Private Sub EcrireParametres()
    With _MesParametres
      .UtiliserPortCom = rbPortSerie.Checked
      ' With no port selected, the previously saved port name is kept rather than cleared.
      If cbPortSerie.SelectedItem IsNot Nothing Then .PortSerie = cbPortSerie.SelectedItem.ToString
      .AddresseIP = ipAdresse.Value.ToString
      .PortDestination = numPortDestination.Value
      .PortLocal = numPortLocal.Value
      ' The Id of the chosen item is saved, so the Id shared by two entries reloads as the first
      ' of them.
      .Protocole = CInt(cbProtocole.SelectedValue)
    End With
    ' Nothing reaches storage until this call; changes in _MesParametres alone are not persisted.
    Parametres.Ecrire(_MesParametres)
  End Sub

  Private Sub rbPortSerie_CheckedChanged(sender As Object, e As EventArgs) Handles rbPortSerie.CheckedChanged
    ' Serial and IP fields are enabled as opposites, so only the fields of the chosen link can be
    ' edited.
    cbPortSerie.Enabled = rbPortSerie.Checked
    btRafraichirPortSerie.Enabled = rbPortSerie.Checked
    ipAdresse.Enabled = Not rbPortSerie.Checked
    lblPortDestination.Enabled = Not rbPortSerie.Checked
    numPortDestination.Enabled = Not rbPortSerie.Checked
    lblPortLocal.Enabled = Not rbPortSerie.Checked
    numPortLocal.Enabled = Not rbPortSerie.Checked
  End Sub
  ''' <summary>
  ''' Click sur le bouton rafraichir
  ''' </summary>
  Private Sub btRafraichirPortSerie_Click(sender As Object, e As EventArgs) Handles btRafraichirPortSerie.Click
    AfficherPortSerie()
  End Sub
  ''' <summary>
  ''' Rechercher les modules Ethernet
  ''' </summary>
  Private Sub btRechercher_Click(sender As Object, e As EventArgs) Handles btRechercher.Click
    ' The form stays disabled with a wait cursor until Chronometre_RechercheModuleEthernetTerminee
    ' gives it back, which is the only place here that undoes these three settings.
    UseWaitCursor = True
    Cursor = Cursors.WaitCursor
    Enabled = False
    Chronometre.RechercherModuleEthernet()
  End Sub
  ''' <summary>
  ''' Connecter ou déconnecter le décodeur
  ''' </summary>
  Private Sub btConnecter_Click(sender As Object, e As EventArgs) Handles btConnecter.Click
    ' Any open link, even one whose decoder has not answered yet, is closed: the button then reads
    ' Déconnecter.
    If Chronometre.Connexion = Systeme.EnumConnexion.Deconnecte Then
      OuvrirConnexion()
      ' The poll timer starts only if something was opened; with no serial port OuvrirConnexion
      ' returns early, the link stays Deconnecte and the timer stays off.
      If Chronometre.Connexion <> Systeme.EnumConnexion.Deconnecte Then Timer1.Start()
    Else
      Chronometre.FermerConnexion()
      ' Closing puts the window back to its start view: poll stopped, default groups shown, log
      ' box emptied.
      Timer1.Stop()
      btConnecter.Text = My.Resources.lang.Connecter
      AfficherConnexion()
      gbDateHeureDecodeur.Visible = True
      gbDecodeurDistant.Visible = False
      gbDecodeurDistantRFID.Visible = False
      txtLog.Text = ""
    End If
  End Sub
  ''' <summary>
  ''' Ouvrir la connexion
  ''' </summary>
  Private Sub OuvrirConnexion()
    Select Case rbPortSerie.Checked
      Case True
        'Connexion com
        If (cbPortSerie.SelectedItem IsNot Nothing) Then
          Chronometre.OuvrirConnexion(cbPortSerie.SelectedItem.ToString, CType(cbProtocole.SelectedValue, Systeme.EnumProtocole))
        Else
          ' With no port, nothing is opened.
          Exit Sub
        End If
      Case False
        'Connexion ip
        Chronometre.OuvrirConnexion(ipAdresse.Value.ToString, numPortDestination.Value, CType(cbProtocole.SelectedValue, Systeme.EnumProtocole), "", numPortLocal.Value)
    End Select
    ' The button is switched as soon as an open call has been made, whatever state it reached;
    ' AfficherConnexion updates it again when ConnexionChange arrives.
    btConnecter.Text = My.Resources.lang.Deconnecter
    If Chronometre.Connexion = Systeme.EnumConnexion.Connexion_En_Cours Then
      lblConnecter.Text = My.Resources.lang.ConnexionEnCours & "..."
    End If
    Select Case CType(cbProtocole.SelectedValue, Systeme.EnumProtocole)
      ' For both CP540 protocols the remote RFID group replaces the date and time group.
      Case Systeme.EnumProtocole.CP540WP26, Systeme.EnumProtocole.CP540WP27
        gbDecodeurDistantRFID.Visible = True
        gbDateHeureDecodeur.Visible = False
    End Select
    ' The state is asked right away; the answer comes later through EtatRecu and AfficherEtatRecu.
    EtatDecodeur()

  End Sub

  Private Sub cbConfigurationTonaliteBoucle_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbConfigurationTonaliteBoucle.SelectedValueChanged
    If cbConfigurationTonaliteBoucle.SelectedValue IsNot Nothing Then
      ' Detaching the numeric's handler keeps the display of a stored tone from writing it back
      ' into _TonaliteBoucle; the value must lie within the field's Minimum and Maximum or the
      ' assignment throws.
      RemoveHandler numConfigurationTonaliteBoucle.ValueChanged, AddressOf numConfigurationTonaliteBoucle_ValueChanged
      numConfigurationTonaliteBoucle.Value = _TonaliteBoucle(CInt(cbConfigurationTonaliteBoucle.SelectedValue))
      AddHandler numConfigurationTonaliteBoucle.ValueChanged, AddressOf numConfigurationTonaliteBoucle_ValueChanged
    End If
  End Sub

  Private Sub numConfigurationTonaliteBoucle_ValueChanged(sender As Object, e As EventArgs) Handles numConfigurationTonaliteBoucle.ValueChanged
    If cbConfigurationTonaliteBoucle.SelectedValue IsNot Nothing Then
      ' The edit goes to the entry of the loop shown: with MAN (Id 2) selected, typing a value
      ' stores it in _TonaliteBoucle(2) and the other loops keep theirs.
      _TonaliteBoucle(CInt(cbConfigurationTonaliteBoucle.SelectedValue)) = numConfigurationTonaliteBoucle.Value
    End If
  End Sub
  ''' <summary>
  ''' Click sur le menu Mettre à jour le firmware
  ''' </summary>
  Private Sub tsmiMiseJourDecodeur_Click(sender As Object, e As EventArgs) Handles tsmiMiseJourDecodeur.Click
    ' While the modal firmware dialog is open, received data does not reach txtLog. A connection that
    ' was open is then reopened with the current form settings before the handler is attached again.
    RemoveHandler Chronometre.DonneesRecues, AddressOf Chronometre_DonneesRecues
    ' The link state is taken before the dialog, since it is used after the dialog closes to
    ' decide on reopening.
    Dim MyOuvert As Boolean = Chronometre.Connexion <> Systeme.EnumConnexion.Deconnecte
    Dim MyFormFirmware As FormFirmware
    MyFormFirmware = New FormFirmware
    MyFormFirmware.ShowDialog()
    If MyOuvert Then
      Chronometre.FermerConnexion()
      ' Reopening uses the current form fields, through the same path as the Connect button.
      OuvrirConnexion()
    End If
    AddHandler Chronometre.DonneesRecues, AddressOf Chronometre_DonneesRecues
    ' A form shown with ShowDialog is only hidden when closed, so it is disposed here explicitly.
    MyFormFirmware.Close()
    MyFormFirmware.Dispose()
  End Sub

  Private Sub frmPatienter_TempsAttenteTermine(sender As Object, e As EventArgs) Handles frmPatienter.TempsAttenteTermine
    ' The first wait end writes the settings; EcrireConfigurationModuleEthernet swaps the flags so
    ' the next end takes the other branch.
    If _EcrireConfigurationModuleEthernet = True Then
      EcrireConfigurationModuleEthernet()
    Else
      If _LireConfigurationChronometre = True Then
        _LireConfigurationChronometre = False
        Chronometre.FermerConnexion()
        ipAdresse.Value = ciConfigurationAdresseIP.Value
        ' A port of 0 read from the module leaves the connection field unchanged; for example a
        ' local port of 0 keeps numPortLocal as it was.
        If numConfigurationPortLocal.Value <> 0 Then numPortLocal.Value = numConfigurationPortLocal.Value
        If numConfigurationPortDistant.Value <> 0 Then numPortDestination.Value = numConfigurationPortDistant.Value
        OuvrirConnexion()
        ' The form was disabled in btConfigurationIpEcrire_Click and is given back only once the
        ' link has been reopened.
        Enabled = True
        frmPatienter.Close()
        frmPatienter.Dispose()
        ' Setting the WithEvents field to Nothing detaches its handlers, so this wait form raises
        ' nothing more here.
        frmPatienter = Nothing
        ' The button's own click handler then reads both the decoder configuration and, over
        ' Ethernet, the module's.
        btConfigurationLire.PerformClick()
      End If
    End If
  End Sub

  Private Sub frmPatienter_FormClosed(sender As Object, e As FormClosedEventArgs) Handles frmPatienter.FormClosed

  End Sub

  Private Sub Chronometre_ConnexionChange(Sender As Object, e As EventArgs) Handles Chronometre.ConnexionChange
    Try
      ' When raised on another thread, the handler re-posts itself to the UI thread and returns;
      ' the posted call finds InvokeRequired False and does the work. The other Chronometre
      ' handlers follow the same pattern.
      If InvokeRequired Then
        BeginInvoke(New DelegateConnexionChange(AddressOf Chronometre_ConnexionChange), Sender, e)
        Exit Sub
      End If
      AfficherConnexion()
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_ConfigurationRecue(Sender As Object, e As EventArgs) Handles Chronometre.ConfigurationRecue
    Try
      If InvokeRequired Then
        BeginInvoke(New DelegateConfigurationRecue(AddressOf Chronometre_ConfigurationRecue), Sender, e)
        Exit Sub
      End If
      AfficherConfiguration()
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_EtatRecu(Sender As Object, e As EventArgs) Handles Chronometre.EtatRecu
    Try
      If InvokeRequired Then
        BeginInvoke(New DelegateEtatRecu(AddressOf Chronometre_EtatRecu), Sender, e)
        Exit Sub
      End If
      AfficherEtatRecu()
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_DonneesRecues(Sender As Object, e As EventArgsDonneesRecues) Handles Chronometre.DonneesRecues
    Try
      Dim MyDonnees As String

      If InvokeRequired Then
        ' Calls posted with BeginInvoke run on the UI thread in the order they were posted, so
        ' received chunks reach txtLog and _Buffer in order.
        BeginInvoke(New DelegateDonneesRecues(AddressOf Chronometre_DonneesRecues), Sender, e)
        Exit Sub
      End If
      ' Bytes are decoded with the decoder's own encoding, then shown and passed to the line
      ' logger.
      MyDonnees = Chronometre.Encodage.GetString(e.Octets)
      txtLog.AppendText(MyDonnees)
      LogDonneesRecues(MyDonnees)
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_LireConfigurationModuleEthernetTerminee(Sender As Object, e As EventArgsConfigurationModuleEthernet) Handles Chronometre.LireConfigurationModuleEthernetTerminee
    Try
      If InvokeRequired Then
        BeginInvoke(New DelegateLireConfigurationModuleEthernetTerminee(AddressOf Chronometre_LireConfigurationModuleEthernetTerminee), Sender, e)
        Exit Sub
      End If
      If e.Succes = True Then
        ' The texts from the module must be IPv4 addresses IPAddress.Parse accepts; the fields are
        ' filled only on success.
        _DerniereConfigurationModuleEthernet = e.ConfigurationModuleEthernet
        ciConfigurationAdresseIP.Value = System.Net.IPAddress.Parse(e.ConfigurationModuleEthernet.IpLocal)
        ciConfigurationMasque.Value = System.Net.IPAddress.Parse(e.ConfigurationModuleEthernet.IpMasque)
        ciConfigurationPasserelle.Value = System.Net.IPAddress.Parse(e.ConfigurationModuleEthernet.IpPasserelle)
        ciConfigurationHoteDistant.Value = System.Net.IPAddress.Parse(e.ConfigurationModuleEthernet.IpDistante)
        numConfigurationPortDistant.Value = e.ConfigurationModuleEthernet.PortDistant
        numConfigurationPortLocal.Value = e.ConfigurationModuleEthernet.PortLocal
      Else
        ' A read without answer leaves the IP fields as they were.
        MessageBox.Show(My.Resources.lang.MsgConfigurationPasReponse, My.Resources.lang.ConfigurationIP, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      End If
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_EcrireConfigurationModuleEthernetTerminee(Sender As Object, e As EventArgsConfigurationModuleEthernet) Handles Chronometre.EcrireConfigurationModuleEthernetTerminee
    Try
      If InvokeRequired Then
        BeginInvoke(New DelegateEcrireConfigurationModuleEthernetTerminee(AddressOf Chronometre_EcrireConfigurationModuleEthernetTerminee), Sender, e)
        Exit Sub
      End If
      If e.Succes = True Then
        ' The wait goes on while the module restarts on its new settings.
        frmPatienter.lblPatienter.Text = My.Resources.lang.MsgConfigurationSucces
      Else
        ' A module that did not take the settings ends the wait here.
        _LireConfigurationChronometre = False
        ' With _LireConfigurationChronometre cleared no reconnection follows, the form disabled
        ' since btConfigurationIpEcrire_Click is given back and the wait form released.
        Enabled = True
        frmPatienter.Close()
        frmPatienter.Dispose()
        frmPatienter = Nothing
        MessageBox.Show(My.Resources.lang.MsgConfigurationEchec, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
      End If
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub

  Private Sub Chronometre_RechercheModuleEthernetTerminee(Sender As Object, e As EventArgsRechercheModuleEthernet) Handles Chronometre.RechercheModuleEthernetTerminee
    Try
      If InvokeRequired Then
        BeginInvoke(New DelegateRechercheModuleEthernetTerminee(AddressOf Chronometre_RechercheModuleEthernetTerminee), Sender, e)
        Exit Sub
      End If
      ' The search is over whatever its result, so the form is given back before any message or
      ' menu is shown.
      UseWaitCursor = False
      Cursor = Cursors.Default
      Enabled = True
      If e.Modules.Length = 0 Then
        ' The count, here 0, is formatted into the localized message.
        MessageBox.Show(String.Format(My.Resources.lang.MsgDecodeurDetecte, 0), My.Resources.lang.DecodeursDetectes, MessageBoxButtons.OK, MessageBoxIcon.Information)
      Else
        ' The modules found are offered under the search button; choosing one fills the IP
        ' connection fields.
        Dim MyMenu As New ContextMenuStrip
        ' The first item is a disabled title; each following item shows address, port and MAC and
        ' carries its module in Tag for ModuleEthernet_Click.
        MyMenu.Items.Add(My.Resources.lang.SelectionnerDecodeur).Enabled = False
        For Each MyModule As ConfigurationModuleEthernet In e.Modules
          MyMenu.Items.Add(MyModule.IpLocal & ":" & MyModule.PortDistant & " (" & MyModule.AdresseMAC & ")", Nothing, AddressOf ModuleEthernet_Click).Tag = MyModule
        Next
        ' The menu opens just below the search button, at a vertical offset equal to the button's
        ' height.
        MyMenu.Show(btRechercher, 0, btRechercher.Height)
      End If
    Catch ex As Exception
      EcrireException(ex)
    End Try
  End Sub
  ''' <summary>
  ''' Click sur un module Ethernet trouvé
  ''' </summary>
  Private Sub ModuleEthernet_Click(sender As Object, e As EventArgs)
    Dim MyModule As ConfigurationModuleEthernet = DirectCast(sender, ToolStripItem).Tag
    ' Choosing a module only fills the IP connection fields and selects the IP link; nothing is
    ' opened until Connect is pressed.
    rbAdresseIp.Checked = True
    ipAdresse.Value = IPAddress.Parse(MyModule.IpLocal)
    numPortDestination.Value = MyModule.PortDistant
    numPortLocal.Value = MyModule.PortLocal
  End Sub
  ''' <summary>
  ''' Affiche l'état de la connexion
  ''' </summary>
  Private Sub AfficherConnexion()
    ' Three cases: Deconnecte gives Connect and a blank label, Connecte gives Disconnect and a
    ' blank label, any other open state gives Disconnect with the in-progress text.
    Dim MyOuvert As Boolean = Chronometre.Connexion <> Systeme.EnumConnexion.Deconnecte
    If MyOuvert = False Then
      btConnecter.Text = My.Resources.lang.Connecter
      lblConnecter.Text = ""
    Else
      btConnecter.Text = My.Resources.lang.Deconnecter
      ' Until the decoder answers, only the link is there.
      lblConnecter.Text = If(Chronometre.Connexion = Systeme.EnumConnexion.Connecte, "", My.Resources.lang.ConnexionEnCours & "...")
    End If
    ' The commands need an open link, which may carry them before the decoder's first answer; the
    ' module's IP settings need its Ethernet link.
    For Each MyControle As Control In New Control() {btDemarrer, btArreter, btEtat, btAcquitter, btRepeter, numNiveauSTA, numNiveauBOX, chkEtatAuto, gbDateHeureDecodeur, gbDecodeurDistant, gbDecodeurDistantRFID, btConfigurationLire, btConfigurationEcrire}
      MyControle.Enabled = MyOuvert
    Next
    ' The IP group needs both an open link and an Ethernet one; over serial it stays disabled.
    gbConfigurationIP.Enabled = MyOuvert AndAlso Chronometre.EstConnexionEthernet
  End Sub
  ''' <summary>
  ''' Demande l'état du décodeur
  ''' </summary>
  Private Sub EtatDecodeur()
    ' One request per call; the reply is not awaited here but handled by Chronometre_EtatRecu.
    Chronometre.DemanderEtat()
  End Sub
  ''' <summary>
  ''' Affiche l'état reçu du décodeur
  ''' </summary>
  Private Sub AfficherEtatRecu()
    With Chronometre.Etat
      ' The label keeps the same prefix AfficherTexteCulture sets, followed by the received noise
      ' value.
      lblBruitBoucleSTA.Text = My.Resources.lang.Bruit & " (STA) : " & .BruitSTA
      lblBruitBoucleBOX.Text = My.Resources.lang.Bruit & " (BOX) : " & .BruitBOX
      ' The levels come from the decoder, so they are shown without being sent back to it.
      RemoveHandler numNiveauSTA.ValueChanged, AddressOf numNiveauSTA_ValueChanged
      RemoveHandler numNiveauBOX.ValueChanged, AddressOf numNiveauBOX_ValueChanged
      ' The received levels must lie within each field's Minimum and Maximum, otherwise the
      ' assignment throws and Chronometre_EtatRecu traces it.
      numNiveauSTA.Value = .NiveauSTA
      numNiveauBOX.Value = .NiveauBOX
      AddHandler numNiveauSTA.ValueChanged, AddressOf numNiveauSTA_ValueChanged
      AddHandler numNiveauBOX.ValueChanged, AddressOf numNiveauBOX_ValueChanged
    End With
  End Sub
  ''' <summary>
  ''' Historise les données reçues
  ''' </summary>
  Private Sub LogDonneesRecues(ByVal Donnees As String)
    Dim MyFin As Integer
    ' Whole lines go to the day's log in the data folder, each with the time it arrived; the end of
    ' a line waits in _Buffer for the rest.
    _Buffer.Append(Donnees)
    ' Example: _Buffer holds "AB", then "C" CR LF "DE" CR LF "F" arrives. The last LF is at index
    ' 8, the text before it without CR splits into "ABC" and "DE", both are written, and "F" stays
    ' for the next call.
    MyFin = _Buffer.ToString.LastIndexOf(vbLf)
    If MyFin = -1 Then Exit Sub
    ' Two LFs in a row give an empty line, written as a time alone.
    Dim MyLignes() As String = _Buffer.ToString(0, MyFin).Replace(vbCr, "").Split(CChar(vbLf))
    _Buffer.Remove(0, MyFin + 1)
    ' The file name takes today's date at write time, so a line begun before midnight and finished
    ' after goes to the new day's file.
    IO.File.AppendAllLines(IO.Path.Combine(Syvivex.Fonctions.Fichier.ObtenirRepertoireData, "Donnees " & Date.Today.ToString("yyyy-MM-dd") & ".log"), MyLignes.Select(Function(MyLigne) Date.Now.ToString("HH:mm:ss.fff") & " " & MyLigne))
  End Sub

  Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
    ' Each second, the state of a decoder that answers is asked while the box is ticked.
    If chkEtatAuto.Checked AndAlso Chronometre.Connexion = Systeme.EnumConnexion.Connecte Then EtatDecodeur()
  End Sub

  Private Sub chkEtatAuto_CheckedChanged(sender As Object, e As EventArgs) Handles chkEtatAuto.CheckedChanged
    ' Ticking the box asks at once instead of waiting for the next tick; unticking sends nothing.
    If chkEtatAuto.Checked Then EtatDecodeur()
  End Sub

  Private Sub btDemarrer_Click(sender As Object, e As EventArgs) Handles btDemarrer.Click
    Chronometre.Demarrer()
  End Sub

  Private Sub btArreter_Click(sender As Object, e As EventArgs) Handles btArreter.Click
    Chronometre.Arreter()
  End Sub

  Private Sub btEtat_Click(sender As Object, e As EventArgs) Handles btEtat.Click
    EtatDecodeur()
  End Sub

  Private Sub btAcquitter_Click(sender As Object, e As EventArgs) Handles btAcquitter.Click
    Chronometre.Acquitter()
  End Sub

  Private Sub btRepeter_Click(sender As Object, e As EventArgs) Handles btRepeter.Click
    Chronometre.Repeter()
  End Sub

  Private Sub btEffacer_Click(sender As Object, e As EventArgs) Handles btEffacer.Click
    txtLog.Clear()
  End Sub

  Private Sub numNiveauSTA_ValueChanged(sender As Object, e As EventArgs) Handles numNiveauSTA.ValueChanged
    ' Every change of the field, typed or stepped, sends the level; AfficherEtatRecu detaches this
    ' handler while it shows received levels.
    Chronometre.EnvoyerNiveauSTA(CInt(numNiveauSTA.Value))
  End Sub

  Private Sub numNiveauBOX_ValueChanged(sender As Object, e As EventArgs) Handles numNiveauBOX.ValueChanged
    Chronometre.EnvoyerNiveauBOX(CInt(numNiveauBOX.Value))
  End Sub
  ''' <summary>
  ''' Envoyer l'heure du PC ou celle choisie
  ''' </summary>
  Private Sub btEnvoyerHeureDecodeur_Click(sender As Object, e As EventArgs) Handles btEnvoyerHeureDecodeur.Click
    If rbHeurePC.Checked Then
      ' Only the time of day is sent; the date goes through its own button, and the date part of
      ' dtHeurePersonnalise is ignored.
      Chronometre.EnvoyerHeure(DateTime.Now.TimeOfDay)
    Else
      Chronometre.EnvoyerHeure(dtHeurePersonnalise.Value.TimeOfDay)
    End If
  End Sub
  ''' <summary>
  ''' Envoyer la date du PC ou celle choisie
  ''' </summary>
  Private Sub btEnvoyerDateDecodeur_Click(sender As Object, e As EventArgs) Handles btEnvoyerDateDecodeur.Click
    If rbDatePC.Checked Then
      ' Only the date part is sent, at midnight, whichever source is chosen.
      Chronometre.EnvoyerDate(DateTime.Today)
    Else
      Chronometre.EnvoyerDate(dtDatePersonnalise.Value.Date)
    End If
  End Sub
  ''' <summary>
  ''' Click sur le groupe des commandes : cinq clics rapides montrent le décodeur distant
  ''' </summary>
  Private Sub gbCommandesDecodeur_Click(sender As Object, e As EventArgs) Handles gbCommandesDecodeur.Click
    ' _NbClics counts the clicks that follow each other within a second.
    DateClic = DateTime.Now
    ' Example: four clicks each under a second after the previous one bring _NbClics from 0 to 4,
    ' so the fifth click in the run shows the group; a pause of a second or more starts again from
    ' 0.
    If DateClic.Subtract(DateClicPrecedent).TotalSeconds < 1 Then _NbClics += 1 Else _NbClics = 0
    DateClicPrecedent = DateClic
    ' _NbClics is not reset once the group is shown, so further quick clicks simply show it again.
    If _NbClics >= 4 Then
      gbDecodeurDistant.Visible = True
      btEnvoyerNiveauBoucleDistant.Visible = True
      gbDateHeureDecodeur.Visible = False
      gbDecodeurDistantRFID.Visible = False
    End If
  End Sub

  Private Sub btEnvoyerBoucleDistant_Click(sender As Object, e As EventArgs) Handles btEnvoyerBoucleDistant.Click
    ' The Id of the chosen item, 1 to 16, is sent.
    Chronometre.EnvoyerBoucleDistant(CInt(cbBoucleDistant.SelectedValue))
  End Sub
  ''' <summary>
  ''' Envoyer le niveau du décodeur distant, en pas de 10 : 1 et 2 par leurs boutons, 0 par l'autre
  ''' </summary>
  Private Sub btEnvoyerNiveauBoucleDistant_Click(sender As Object, e As EventArgs) Handles btEnvoyerNiveauBoucleDistant.Click, btEnvoyerNiveauBoucleDistant1.Click, btEnvoyerNiveauBoucleDistant2.Click
    ' The three buttons share this handler and are told apart by reference to the sender.
    If sender Is btEnvoyerNiveauBoucleDistant1 Then
      Chronometre.EnvoyerNiveauBoucleDistant(1)
    ElseIf sender Is btEnvoyerNiveauBoucleDistant2 Then
      Chronometre.EnvoyerNiveauBoucleDistant(2)
    Else
      Chronometre.EnvoyerNiveauBoucleDistant(0)
    End If
  End Sub

  Private Sub btEnvoyerGps_Click(sender As Object, e As EventArgs) Handles btEnvoyerGps.Click
    Chronometre.EnvoyerGps()
  End Sub

  Private Sub cbProtocoleRFID_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbProtocoleRFID.SelectedValueChanged
    ' Only the Syvivex remote reader has radio channels.
    numCanalRFID.Enabled = Equals(cbProtocoleRFID.SelectedValue, CInt(Systeme.EnumProtocole.DistantSyvivex))
  End Sub

  Private Sub btProtocoleRFID_Click(sender As Object, e As EventArgs) Handles btProtocoleRFID.Click
    ' The channel is sent with every protocol, whether or not numCanalRFID is enabled.
    Chronometre.EnvoyerProtocoleRFID(CType(cbProtocoleRFID.SelectedValue, Systeme.EnumProtocole), CInt(numCanalRFID.Value))
  End Sub

  Private Sub btAntenneRFID_Click(sender As Object, e As EventArgs) Handles btAntenneRFID.Click
    ' The Id (23, 24 or 25) is sent, not the antenna count shown.
    Chronometre.EnvoyerAntenneRFID(CInt(cbAntenneRFID.SelectedValue))
  End Sub
  ''' <summary>
  ''' Les cases de l'onglet Configuration et l'option de chacune
  ''' </summary>
  Private Function CasesOptions() As Dictionary(Of CheckBox, ConfigurationDecodeur.EnumOption)
    ' A new dictionary is built on each call; AfficherConfiguration reads it one way and
    ' btConfigurationEcrire_Click the other, so an option added here is both shown and written.
    Return New Dictionary(Of CheckBox, ConfigurationDecodeur.EnumOption) From {
      {chkConfigurationTempsCourseHeureDecodeur, ConfigurationDecodeur.EnumOption.TempsCourseHeureDecodeur},
      {chkConfigurationSynchronisationGPS, ConfigurationDecodeur.EnumOption.SynchronisationGPS},
      {chkConfigurationConnexionDistantLiaisonSerie, ConfigurationDecodeur.EnumOption.DistantLiaisonSerie},
      {chkConfigurationConnexionDistantLiaisonOptique, ConfigurationDecodeur.EnumOption.DistantLiaisonOptique},
      {chkConfigurationImpressionImprimante, ConfigurationDecodeur.EnumOption.ImpressionImprimante},
      {chkConfigurationDetecterNiveauMaximum, ConfigurationDecodeur.EnumOption.DetecterNiveauMaximum},
      {chkConfigurationTopSynchronisationIntervalle, ConfigurationDecodeur.EnumOption.TopSynchronisationIntervalle},
      {chkConfigurationTopSynchronisationTempsCourse, ConfigurationDecodeur.EnumOption.TopSynchronisationTempsCourse}}
  End Function
  ''' <summary>
  ''' Click sur le bouton lire la configuration
  ''' </summary>
  Private Sub btConfigurationLire_Click(sender As Object, e As EventArgs) Handles btConfigurationLire.Click
    ' Both reads are asynchronous; the results come back through ConfigurationRecue and
    ' LireConfigurationModuleEthernetTerminee.
    Chronometre.LireConfiguration()
    ' The module's IP settings are there only behind its Ethernet link.
    If Chronometre.EstConnexionEthernet Then Chronometre.LireConfigurationModuleEthernet()
  End Sub
  ''' <summary>
  ''' Affiche la configuration reçue du décodeur
  ''' </summary>
  Private Sub AfficherConfiguration()
    With Chronometre.Configuration
      For Each MyCase In CasesOptions()
        ' Each box is set on or off from its own flag, so boxes whose flag is absent are cleared
        ' rather than left as they were.
        MyCase.Key.Checked = .Options.HasFlag(MyCase.Value)
      Next
      cbConfigurationFuseauHoraire.SelectedValue = .FuseauHoraire
      cbConfigurationProtocole.SelectedValue = CInt(.Protocole)
      numConfigurationTopSynchronisationIntervalle.Value = .TopSynchronisationIntervalle
      ' The value is minutes after midnight shown as a time: 90 gives 01:30.
      dtConfigurationConfigurationTopSynchronisationTempsCourse.Value = Date.Today.AddMinutes(.TopSynchronisationTempsCourse)
      cbConfigurationTypeBoucle.SelectedValue = .TypeBoucle
      ' The decoder's tones overwrite _TonaliteBoucle from index 0; CopyTo throws if the target
      ' array is shorter than the source.
      .TonaliteBoucle.CopyTo(_TonaliteBoucle, 0)
    End With
    ' Shows the tone of the loop selected.
    cbConfigurationTonaliteBoucle_SelectedValueChanged(Nothing, EventArgs.Empty)
  End Sub
  ''' <summary>
  ''' Click sur le bouton écrire la configuration
  ''' </summary>
  Private Sub btConfigurationEcrire_Click(sender As Object, e As EventArgs) Handles btConfigurationEcrire.Click
    Dim MyConfiguration As New ConfigurationDecodeur
    With MyConfiguration
      For Each MyCase In CasesOptions()
        ' Each ticked box ORs its flag into Options, so ticking two boxes gives their two flags
        ' combined.
        If MyCase.Key.Checked Then .Options = .Options Or MyCase.Value
      Next
      .FuseauHoraire = CInt(cbConfigurationFuseauHoraire.SelectedValue)
      .Protocole = CType(cbConfigurationProtocole.SelectedValue, Systeme.EnumProtocole)
      .TopSynchronisationIntervalle = CInt(numConfigurationTopSynchronisationIntervalle.Value)
      ' The inverse of AfficherConfiguration: 01:30 gives 90 minutes, with CInt rounding the
      ' fractional minutes of TotalMinutes.
      .TopSynchronisationTempsCourse = CInt(dtConfigurationConfigurationTopSynchronisationTempsCourse.Value.TimeOfDay.TotalMinutes)
      .TypeBoucle = CInt(cbConfigurationTypeBoucle.SelectedValue)
      ' The tones edited in the Configuration tab go into the new object's array, which
      ' ConfigurationDecodeur must provide at least as long as _TonaliteBoucle.
      _TonaliteBoucle.CopyTo(.TonaliteBoucle, 0)
    End With
    ' The whole configuration built from the tab is sent in one call.
    Chronometre.EcrireConfiguration(MyConfiguration)
  End Sub
  ''' <summary>
  ''' Vrai si l'adresse du module est sur le réseau d'une adresse de ce PC, avec le masque
  ''' </summary>
  Private Function EstReseauLocal() As Boolean
    Dim MyMasque() As Byte = ciConfigurationMasque.Value.GetAddressBytes
    Dim MyAdresse() As Byte = ciConfigurationAdresseIP.Value.GetAddressBytes
    Return NetworkInformation.NetworkInterface.GetAllNetworkInterfaces.SelectMany(Function(MyInterface) MyInterface.GetIPProperties.UnicastAddresses).Any(
      Function(MyPC) MyPC.Address.AddressFamily = Sockets.AddressFamily.InterNetwork AndAlso
        Enumerable.Range(0, 4).All(Function(I) (MyPC.Address.GetAddressBytes(I) And MyMasque(I)) = (MyAdresse(I) And MyMasque(I))))
  End Function

  ''' <summary>
  ''' Address and mask both change the result, so either one triggers the check.
  ''' </summary>
  Private Sub ciConfigurationAdresseIP_ValueChanged(sender As Object, e As EventArgs) Handles ciConfigurationAdresseIP.ValueChanged, ciConfigurationMasque.ValueChanged
    ' An address off this PC's network is shown in red, with the reason in its tooltip.
    Dim MyLocal As Boolean = EstReseauLocal()
    ciConfigurationAdresseIP.ForeColor = If(MyLocal, SystemColors.WindowText, Color.Red)
    ttInfoBulle.SetToolTip(ciConfigurationAdresseIP, If(MyLocal, "", My.Resources.lang.MsgAdresseReseauDifferente & vbCrLf & My.Resources.lang.MsgAdresseReseauDifferente2))
  End Sub
  ''' <summary>
  ''' Click sur le bouton écrire la configuration IP
  ''' </summary>
  Private Sub btConfigurationIpEcrire_Click(sender As Object, e As EventArgs) Handles btConfigurationIpEcrire.Click
    Dim MyMessage As String = My.Resources.lang.MsgConfigurationIP
    If EstReseauLocal() = False Then MyMessage &= vbCrLf & vbCrLf & My.Resources.lang.MsgAdresseReseauDifferente & vbCrLf & My.Resources.lang.MsgAdresseReseauDifferente2
    ' Only OK goes on; Cancel or closing the box leaves the module untouched.
    If MessageBox.Show(MyMessage & vbCrLf & vbCrLf & My.Resources.lang.MsgCliquerOK, My.Resources.lang.ConfigurationIP, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then Exit Sub
    ' The fields are captured now, since the write happens later at the end of the first wait and
    ' the fields could change in between.
    _DerniereConfigurationIp = New ConfigurationIp With {
      .IpLocal = ciConfigurationAdresseIP.Value.ToString, .IpMasque = ciConfigurationMasque.Value.ToString,
      .IpPasserelle = ciConfigurationPasserelle.Value.ToString, .IpDistante = ciConfigurationHoteDistant.Value.ToString,
      .PortLocal = numConfigurationPortLocal.Value, .PortDistant = numConfigurationPortDistant.Value}
    ' The end of the first wait writes the settings, the end of the second, once the module has
    ' restarted, reconnects to it (frmPatienter_TempsAttenteTermine).
    _EcrireConfigurationModuleEthernet = True
    ' The form stays disabled until the failure handler or the reconnection at the end of the
    ' second wait gives it back.
    Enabled = False
    frmPatienter = New FormPatienter(0, 2)
    frmPatienter.Show(Me)
  End Sub
  ''' <summary>
  ''' Ecrire la configuration IP du module Ethernet
  ''' </summary>
  Private Sub EcrireConfigurationModuleEthernet()
    ' Clearing the write flag and raising the read flag makes the next wait end take the reconnect
    ' branch of frmPatienter_TempsAttenteTermine.
    _EcrireConfigurationModuleEthernet = False
    _LireConfigurationChronometre = True
    ' The settings captured in btConfigurationIpEcrire_Click are sent; the outcome arrives through
    ' Chronometre_EcrireConfigurationModuleEthernetTerminee.
    Chronometre.EcrireConfigurationModuleEthernet(_DerniereConfigurationIp)
  End Sub
End Class
