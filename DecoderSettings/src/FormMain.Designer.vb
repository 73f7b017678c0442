Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le concepteur Windows Form
    'Elle peut être modifiée à l'aide du concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormMain))
        Me.msMenu = New System.Windows.Forms.MenuStrip()
        Me.tsmiOptions = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiMiseJourDecodeur = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiLangue = New System.Windows.Forms.ToolStripMenuItem()
        Me.tpConfiguration = New System.Windows.Forms.TabPage()
        Me.gbConfigurationIP = New Syvivex.Controles.GroupBox()
        Me.numConfigurationPortDistant = New System.Windows.Forms.NumericUpDown()
        Me.lblConfigurationPortDistant = New System.Windows.Forms.Label()
        Me.numConfigurationPortLocal = New System.Windows.Forms.NumericUpDown()
        Me.lblConfigurationPortLocal = New System.Windows.Forms.Label()
        Me.lblConfigurationHoteDistant = New System.Windows.Forms.Label()
        Me.lblConfigurationAdresseIP = New System.Windows.Forms.Label()
        Me.ciConfigurationPasserelle = New Syvivex.Controles.IpAddressControl()
        Me.lblConfigurationPasserelle = New System.Windows.Forms.Label()
        Me.ciConfigurationMasque = New Syvivex.Controles.IpAddressControl()
        Me.ciConfigurationAdresseIP = New Syvivex.Controles.IpAddressControl()
        Me.lblConfigurationMasque = New System.Windows.Forms.Label()
        Me.ciConfigurationHoteDistant = New Syvivex.Controles.IpAddressControl()
        Me.btConfigurationIpEcrire = New System.Windows.Forms.Button()
        Me.gbConfiguration = New Syvivex.Controles.GroupBox()
        Me.chkConfigurationConnexionDistantLiaisonOptique = New System.Windows.Forms.CheckBox()
        Me.chkConfigurationTempsCourseHeureDecodeur = New System.Windows.Forms.CheckBox()
        Me.chkConfigurationImpressionImprimante = New System.Windows.Forms.CheckBox()
        Me.btConfigurationEcrire = New System.Windows.Forms.Button()
        Me.lblConfigurationTonaliteBoucle = New System.Windows.Forms.Label()
        Me.chkConfigurationConnexionDistantLiaisonSerie = New System.Windows.Forms.CheckBox()
        Me.numConfigurationTonaliteBoucle = New System.Windows.Forms.NumericUpDown()
        Me.lblConfigurationTypeBoucle = New System.Windows.Forms.Label()
        Me.cbConfigurationFuseauHoraire = New System.Windows.Forms.ComboBox()
        Me.btConfigurationLire = New System.Windows.Forms.Button()
        Me.chkConfigurationDetecterNiveauMaximum = New System.Windows.Forms.CheckBox()
        Me.chkConfigurationTopSynchronisationTempsCourse = New System.Windows.Forms.CheckBox()
        Me.chkConfigurationTopSynchronisationIntervalle = New System.Windows.Forms.CheckBox()
        Me.cbConfigurationTypeBoucle = New System.Windows.Forms.ComboBox()
        Me.cbConfigurationTonaliteBoucle = New System.Windows.Forms.ComboBox()
        Me.chkConfigurationSynchronisationGPS = New System.Windows.Forms.CheckBox()
        Me.cbConfigurationProtocole = New System.Windows.Forms.ComboBox()
        Me.numConfigurationTopSynchronisationIntervalle = New System.Windows.Forms.NumericUpDown()
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse = New System.Windows.Forms.DateTimePicker()
        Me.lblConfigurationProtocole = New System.Windows.Forms.Label()
        Me.lblConfigurationFuseauHoraire = New System.Windows.Forms.Label()
        Me.tpCommandes = New System.Windows.Forms.TabPage()
        Me.gbCommandesDecodeur = New Syvivex.Controles.GroupBox()
        Me.chkEtatAuto = New System.Windows.Forms.CheckBox()
        Me.btDemarrer = New System.Windows.Forms.Button()
        Me.lblBruitBoucleBOX = New System.Windows.Forms.Label()
        Me.btEffacer = New System.Windows.Forms.Button()
        Me.btEtat = New System.Windows.Forms.Button()
        Me.numNiveauSTA = New System.Windows.Forms.NumericUpDown()
        Me.lblBruitBoucleSTA = New System.Windows.Forms.Label()
        Me.btRepeter = New System.Windows.Forms.Button()
        Me.txtLog = New Syvivex.Controles.TextBox()
        Me.lblNiveauSTA = New System.Windows.Forms.Label()
        Me.numNiveauBOX = New System.Windows.Forms.NumericUpDown()
        Me.btAcquitter = New System.Windows.Forms.Button()
        Me.btArreter = New System.Windows.Forms.Button()
        Me.lblNiveauBOX = New System.Windows.Forms.Label()
        Me.gbConnexion = New Syvivex.Controles.GroupBox()
        Me.btRechercher = New System.Windows.Forms.Button()
        Me.numPortLocal = New System.Windows.Forms.NumericUpDown()
        Me.lblPortLocal = New System.Windows.Forms.Label()
        Me.numPortDestination = New System.Windows.Forms.NumericUpDown()
        Me.lblPortDestination = New System.Windows.Forms.Label()
        Me.lblConnecter = New System.Windows.Forms.Label()
        Me.rbPortSerie = New System.Windows.Forms.RadioButton()
        Me.cbPortSerie = New System.Windows.Forms.ComboBox()
        Me.rbAdresseIp = New System.Windows.Forms.RadioButton()
        Me.btRafraichirPortSerie = New System.Windows.Forms.Button()
        Me.cbProtocole = New System.Windows.Forms.ComboBox()
        Me.lblProtocole = New System.Windows.Forms.Label()
        Me.ipAdresse = New Syvivex.Controles.IpAddressControl()
        Me.btConnecter = New System.Windows.Forms.Button()
        Me.gbDecodeurDistant = New Syvivex.Controles.GroupBox()
        Me.btEnvoyerNiveauBoucleDistant2 = New System.Windows.Forms.Button()
        Me.btEnvoyerNiveauBoucleDistant1 = New System.Windows.Forms.Button()
        Me.lblBoucleDistant = New System.Windows.Forms.Label()
        Me.btEnvoyerGps = New System.Windows.Forms.Button()
        Me.cbBoucleDistant = New System.Windows.Forms.ComboBox()
        Me.lblEnvoyerGps = New System.Windows.Forms.Label()
        Me.btEnvoyerBoucleDistant = New System.Windows.Forms.Button()
        Me.btEnvoyerNiveauBoucleDistant = New System.Windows.Forms.Button()
        Me.lblNiveauBoucleDistant = New System.Windows.Forms.Label()
        Me.gbDecodeurDistantRFID = New Syvivex.Controles.GroupBox()
        Me.numCanalRFID = New System.Windows.Forms.NumericUpDown()
        Me.lblCanalRFID = New System.Windows.Forms.Label()
        Me.lblAntenneRFID = New System.Windows.Forms.Label()
        Me.cbAntenneRFID = New System.Windows.Forms.ComboBox()
        Me.btAntenneRFID = New System.Windows.Forms.Button()
        Me.lblProtocoleRFID = New System.Windows.Forms.Label()
        Me.cbProtocoleRFID = New System.Windows.Forms.ComboBox()
        Me.btProtocoleRFID = New System.Windows.Forms.Button()
        Me.gbDateHeureDecodeur = New Syvivex.Controles.GroupBox()
        Me.pHeureDecodeur = New System.Windows.Forms.Panel()
        Me.btEnvoyerHeureDecodeur = New System.Windows.Forms.Button()
        Me.rbHeurePC = New System.Windows.Forms.RadioButton()
        Me.dtHeurePersonnalise = New System.Windows.Forms.DateTimePicker()
        Me.rbHeurePersonalise = New System.Windows.Forms.RadioButton()
        Me.pDateDecodeur = New System.Windows.Forms.Panel()
        Me.btEnvoyerDateDecodeur = New System.Windows.Forms.Button()
        Me.rbDatePC = New System.Windows.Forms.RadioButton()
        Me.dtDatePersonnalise = New System.Windows.Forms.DateTimePicker()
        Me.rbDatePersonalise = New System.Windows.Forms.RadioButton()
        Me.tcMenu = New System.Windows.Forms.TabControl()
        Me.ttInfoBulle = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.pbLogo = New System.Windows.Forms.PictureBox()
        Me.msMenu.SuspendLayout()
        Me.tpConfiguration.SuspendLayout()
        Me.gbConfigurationIP.SuspendLayout()
        CType(Me.numConfigurationPortDistant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfigurationPortLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbConfiguration.SuspendLayout()
        CType(Me.numConfigurationTonaliteBoucle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numConfigurationTopSynchronisationIntervalle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpCommandes.SuspendLayout()
        Me.gbCommandesDecodeur.SuspendLayout()
        CType(Me.numNiveauSTA, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numNiveauBOX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbConnexion.SuspendLayout()
        CType(Me.numPortLocal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPortDestination, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDecodeurDistant.SuspendLayout()
        Me.gbDecodeurDistantRFID.SuspendLayout()
        CType(Me.numCanalRFID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDateHeureDecodeur.SuspendLayout()
        Me.pHeureDecodeur.SuspendLayout()
        Me.pDateDecodeur.SuspendLayout()
        Me.tcMenu.SuspendLayout()
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'msMenu
        '
        Me.msMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiOptions})
        Me.msMenu.Location = New System.Drawing.Point(0, 0)
        Me.msMenu.Name = "msMenu"
        Me.msMenu.Size = New System.Drawing.Size(584, 24)
        Me.msMenu.TabIndex = 0
        Me.msMenu.Text = "MenuStrip1"
        '
        'tsmiOptions
        '
        Me.tsmiOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiMiseJourDecodeur, Me.ToolStripMenuItem1, Me.tsmiLangue})
        Me.tsmiOptions.Name = "tsmiOptions"
        Me.tsmiOptions.Size = New System.Drawing.Size(84, 20)
        Me.tsmiOptions.Text = "tsmiOptions"
        '
        'tsmiMiseJourDecodeur
        '
        Me.tsmiMiseJourDecodeur.Image = My.Resources.Resources.Telecharger16x16
        Me.tsmiMiseJourDecodeur.Name = "tsmiMiseJourDecodeur"
        Me.tsmiMiseJourDecodeur.Size = New System.Drawing.Size(195, 22)
        Me.tsmiMiseJourDecodeur.Text = "tsmiMiseJourDecodeur"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(192, 6)
        '
        'tsmiLangue
        '
        Me.tsmiLangue.Name = "tsmiLangue"
        Me.tsmiLangue.Size = New System.Drawing.Size(195, 22)
        Me.tsmiLangue.Text = "tsmiLangue"
        '
        'tpConfiguration
        '
        Me.tpConfiguration.BackColor = System.Drawing.Color.Transparent
        Me.tpConfiguration.Controls.Add(Me.gbConfigurationIP)
        Me.tpConfiguration.Controls.Add(Me.gbConfiguration)
        Me.tpConfiguration.Location = New System.Drawing.Point(4, 22)
        Me.tpConfiguration.Name = "tpConfiguration"
        Me.tpConfiguration.Padding = New System.Windows.Forms.Padding(3)
        Me.tpConfiguration.Size = New System.Drawing.Size(553, 559)
        Me.tpConfiguration.TabIndex = 1
        Me.tpConfiguration.Text = "tpConfiguration"
        Me.tpConfiguration.UseVisualStyleBackColor = True
        '
        'gbConfigurationIP
        '
        Me.gbConfigurationIP.Controls.Add(Me.numConfigurationPortDistant)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationPortDistant)
        Me.gbConfigurationIP.Controls.Add(Me.numConfigurationPortLocal)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationPortLocal)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationHoteDistant)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationAdresseIP)
        Me.gbConfigurationIP.Controls.Add(Me.ciConfigurationPasserelle)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationPasserelle)
        Me.gbConfigurationIP.Controls.Add(Me.ciConfigurationMasque)
        Me.gbConfigurationIP.Controls.Add(Me.ciConfigurationAdresseIP)
        Me.gbConfigurationIP.Controls.Add(Me.lblConfigurationMasque)
        Me.gbConfigurationIP.Controls.Add(Me.ciConfigurationHoteDistant)
        Me.gbConfigurationIP.Controls.Add(Me.btConfigurationIpEcrire)
        Me.gbConfigurationIP.DoubleBuffered = False
        Me.gbConfigurationIP.Image = My.Resources.Resources.Reseau24x24
        Me.gbConfigurationIP.Location = New System.Drawing.Point(6, 361)
        Me.gbConfigurationIP.Name = "gbConfigurationIP"
        Me.gbConfigurationIP.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbConfigurationIP.Size = New System.Drawing.Size(541, 192)
        Me.gbConfigurationIP.TabIndex = 1
        Me.gbConfigurationIP.Text = "gbConfigurationIP"
        Me.gbConfigurationIP.TextColor = System.Drawing.Color.Black
        Me.gbConfigurationIP.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConfigurationIP.UtiliserGDI = True
        '
        'numConfigurationPortDistant
        '
        Me.numConfigurationPortDistant.Location = New System.Drawing.Point(180, 164)
        Me.numConfigurationPortDistant.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numConfigurationPortDistant.Name = "numConfigurationPortDistant"
        Me.numConfigurationPortDistant.Size = New System.Drawing.Size(75, 20)
        Me.numConfigurationPortDistant.TabIndex = 172
        '
        'lblConfigurationPortDistant
        '
        Me.lblConfigurationPortDistant.AutoSize = True
        Me.lblConfigurationPortDistant.Location = New System.Drawing.Point(25, 166)
        Me.lblConfigurationPortDistant.Name = "lblConfigurationPortDistant"
        Me.lblConfigurationPortDistant.Size = New System.Drawing.Size(131, 13)
        Me.lblConfigurationPortDistant.TabIndex = 174
        Me.lblConfigurationPortDistant.Text = "lblConfigurationPortDistant"
        '
        'numConfigurationPortLocal
        '
        Me.numConfigurationPortLocal.Location = New System.Drawing.Point(180, 138)
        Me.numConfigurationPortLocal.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numConfigurationPortLocal.Name = "numConfigurationPortLocal"
        Me.numConfigurationPortLocal.Size = New System.Drawing.Size(75, 20)
        Me.numConfigurationPortLocal.TabIndex = 171
        '
        'lblConfigurationPortLocal
        '
        Me.lblConfigurationPortLocal.AutoSize = True
        Me.lblConfigurationPortLocal.Location = New System.Drawing.Point(25, 140)
        Me.lblConfigurationPortLocal.Name = "lblConfigurationPortLocal"
        Me.lblConfigurationPortLocal.Size = New System.Drawing.Size(124, 13)
        Me.lblConfigurationPortLocal.TabIndex = 173
        Me.lblConfigurationPortLocal.Text = "lblConfigurationPortLocal"
        '
        'lblConfigurationHoteDistant
        '
        Me.lblConfigurationHoteDistant.AutoSize = True
        Me.lblConfigurationHoteDistant.Location = New System.Drawing.Point(24, 113)
        Me.lblConfigurationHoteDistant.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationHoteDistant.Name = "lblConfigurationHoteDistant"
        Me.lblConfigurationHoteDistant.Size = New System.Drawing.Size(135, 13)
        Me.lblConfigurationHoteDistant.TabIndex = 168
        Me.lblConfigurationHoteDistant.Text = "lblConfigurationHoteDistant"
        '
        'lblConfigurationAdresseIP
        '
        Me.lblConfigurationAdresseIP.AutoSize = True
        Me.lblConfigurationAdresseIP.Location = New System.Drawing.Point(24, 23)
        Me.lblConfigurationAdresseIP.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationAdresseIP.Name = "lblConfigurationAdresseIP"
        Me.lblConfigurationAdresseIP.Size = New System.Drawing.Size(127, 13)
        Me.lblConfigurationAdresseIP.TabIndex = 168
        Me.lblConfigurationAdresseIP.Text = "lblConfigurationAdresseIP"
        '
        'ciConfigurationPasserelle
        '
        Me.ciConfigurationPasserelle.DoubleBuffered = False
        Me.ciConfigurationPasserelle.InterceptArrowKeys = False
        Me.ciConfigurationPasserelle.Location = New System.Drawing.Point(180, 82)
        Me.ciConfigurationPasserelle.Name = "ciConfigurationPasserelle"
        Me.ciConfigurationPasserelle.Size = New System.Drawing.Size(129, 20)
        Me.ciConfigurationPasserelle.TabIndex = 2
        Me.ciConfigurationPasserelle.Text = "000 . 000 . 000 . 000"
        '
        'lblConfigurationPasserelle
        '
        Me.lblConfigurationPasserelle.AutoSize = True
        Me.lblConfigurationPasserelle.Location = New System.Drawing.Point(24, 83)
        Me.lblConfigurationPasserelle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationPasserelle.Name = "lblConfigurationPasserelle"
        Me.lblConfigurationPasserelle.Size = New System.Drawing.Size(127, 13)
        Me.lblConfigurationPasserelle.TabIndex = 168
        Me.lblConfigurationPasserelle.Text = "lblConfigurationPasserelle"
        '
        'ciConfigurationMasque
        '
        Me.ciConfigurationMasque.DoubleBuffered = False
        Me.ciConfigurationMasque.InterceptArrowKeys = False
        Me.ciConfigurationMasque.Location = New System.Drawing.Point(180, 52)
        Me.ciConfigurationMasque.Name = "ciConfigurationMasque"
        Me.ciConfigurationMasque.Size = New System.Drawing.Size(129, 20)
        Me.ciConfigurationMasque.TabIndex = 1
        Me.ciConfigurationMasque.Text = "000 . 000 . 000 . 000"
        '
        'ciConfigurationAdresseIP
        '
        Me.ciConfigurationAdresseIP.DoubleBuffered = False
        Me.ciConfigurationAdresseIP.InterceptArrowKeys = False
        Me.ciConfigurationAdresseIP.Location = New System.Drawing.Point(180, 22)
        Me.ciConfigurationAdresseIP.Name = "ciConfigurationAdresseIP"
        Me.ciConfigurationAdresseIP.Size = New System.Drawing.Size(129, 20)
        Me.ciConfigurationAdresseIP.TabIndex = 0
        Me.ciConfigurationAdresseIP.Text = "000 . 000 . 000 . 000"
        '
        'lblConfigurationMasque
        '
        Me.lblConfigurationMasque.AutoSize = True
        Me.lblConfigurationMasque.Location = New System.Drawing.Point(25, 53)
        Me.lblConfigurationMasque.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationMasque.Name = "lblConfigurationMasque"
        Me.lblConfigurationMasque.Size = New System.Drawing.Size(117, 13)
        Me.lblConfigurationMasque.TabIndex = 168
        Me.lblConfigurationMasque.Text = "lblConfigurationMasque"
        '
        'ciConfigurationHoteDistant
        '
        Me.ciConfigurationHoteDistant.DoubleBuffered = False
        Me.ciConfigurationHoteDistant.InterceptArrowKeys = False
        Me.ciConfigurationHoteDistant.Location = New System.Drawing.Point(180, 112)
        Me.ciConfigurationHoteDistant.Name = "ciConfigurationHoteDistant"
        Me.ciConfigurationHoteDistant.Size = New System.Drawing.Size(129, 20)
        Me.ciConfigurationHoteDistant.TabIndex = 3
        Me.ciConfigurationHoteDistant.Text = "000 . 000 . 000 . 000"
        '
        'btConfigurationIpEcrire
        '
        Me.btConfigurationIpEcrire.Location = New System.Drawing.Point(447, 161)
        Me.btConfigurationIpEcrire.Name = "btConfigurationIpEcrire"
        Me.btConfigurationIpEcrire.Size = New System.Drawing.Size(78, 23)
        Me.btConfigurationIpEcrire.TabIndex = 4
        Me.btConfigurationIpEcrire.Text = "btConfigurationIpEcrire"
        Me.btConfigurationIpEcrire.UseVisualStyleBackColor = True
        '
        'gbConfiguration
        '
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationConnexionDistantLiaisonOptique)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationTempsCourseHeureDecodeur)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationImpressionImprimante)
        Me.gbConfiguration.Controls.Add(Me.btConfigurationEcrire)
        Me.gbConfiguration.Controls.Add(Me.lblConfigurationTonaliteBoucle)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationConnexionDistantLiaisonSerie)
        Me.gbConfiguration.Controls.Add(Me.numConfigurationTonaliteBoucle)
        Me.gbConfiguration.Controls.Add(Me.lblConfigurationTypeBoucle)
        Me.gbConfiguration.Controls.Add(Me.cbConfigurationFuseauHoraire)
        Me.gbConfiguration.Controls.Add(Me.btConfigurationLire)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationDetecterNiveauMaximum)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationTopSynchronisationTempsCourse)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationTopSynchronisationIntervalle)
        Me.gbConfiguration.Controls.Add(Me.cbConfigurationTypeBoucle)
        Me.gbConfiguration.Controls.Add(Me.cbConfigurationTonaliteBoucle)
        Me.gbConfiguration.Controls.Add(Me.chkConfigurationSynchronisationGPS)
        Me.gbConfiguration.Controls.Add(Me.cbConfigurationProtocole)
        Me.gbConfiguration.Controls.Add(Me.numConfigurationTopSynchronisationIntervalle)
        Me.gbConfiguration.Controls.Add(Me.dtConfigurationConfigurationTopSynchronisationTempsCourse)
        Me.gbConfiguration.Controls.Add(Me.lblConfigurationProtocole)
        Me.gbConfiguration.Controls.Add(Me.lblConfigurationFuseauHoraire)
        Me.gbConfiguration.DoubleBuffered = False
        Me.gbConfiguration.Image = My.Resources.Resources.Options24x24
        Me.gbConfiguration.Location = New System.Drawing.Point(6, 6)
        Me.gbConfiguration.Name = "gbConfiguration"
        Me.gbConfiguration.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbConfiguration.Size = New System.Drawing.Size(541, 349)
        Me.gbConfiguration.TabIndex = 0
        Me.gbConfiguration.Text = "gbConfiguration"
        Me.gbConfiguration.TextColor = System.Drawing.Color.Black
        Me.gbConfiguration.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConfiguration.UtiliserGDI = True
        '
        'chkConfigurationConnexionDistantLiaisonOptique
        '
        Me.chkConfigurationConnexionDistantLiaisonOptique.AutoSize = True
        Me.chkConfigurationConnexionDistantLiaisonOptique.Location = New System.Drawing.Point(24, 173)
        Me.chkConfigurationConnexionDistantLiaisonOptique.Margin = New System.Windows.Forms.Padding(0, 2, 3, 3)
        Me.chkConfigurationConnexionDistantLiaisonOptique.Name = "chkConfigurationConnexionDistantLiaisonOptique"
        Me.chkConfigurationConnexionDistantLiaisonOptique.Size = New System.Drawing.Size(250, 17)
        Me.chkConfigurationConnexionDistantLiaisonOptique.TabIndex = 6
        Me.chkConfigurationConnexionDistantLiaisonOptique.Text = "rbConfigurationConnexionDistantLiaisonOptique"
        Me.chkConfigurationConnexionDistantLiaisonOptique.UseVisualStyleBackColor = True
        '
        'chkConfigurationTempsCourseHeureDecodeur
        '
        Me.chkConfigurationTempsCourseHeureDecodeur.AutoSize = True
        Me.chkConfigurationTempsCourseHeureDecodeur.Location = New System.Drawing.Point(24, 23)
        Me.chkConfigurationTempsCourseHeureDecodeur.Name = "chkConfigurationTempsCourseHeureDecodeur"
        Me.chkConfigurationTempsCourseHeureDecodeur.Size = New System.Drawing.Size(247, 17)
        Me.chkConfigurationTempsCourseHeureDecodeur.TabIndex = 0
        Me.chkConfigurationTempsCourseHeureDecodeur.Text = "chkConfigurationTempsCourseHeureDecodeur"
        Me.chkConfigurationTempsCourseHeureDecodeur.UseVisualStyleBackColor = True
        '
        'chkConfigurationImpressionImprimante
        '
        Me.chkConfigurationImpressionImprimante.AutoSize = True
        Me.chkConfigurationImpressionImprimante.Location = New System.Drawing.Point(24, 113)
        Me.chkConfigurationImpressionImprimante.Name = "chkConfigurationImpressionImprimante"
        Me.chkConfigurationImpressionImprimante.Size = New System.Drawing.Size(207, 17)
        Me.chkConfigurationImpressionImprimante.TabIndex = 4
        Me.chkConfigurationImpressionImprimante.Text = "chkConfigurationImpressionImprimante"
        Me.chkConfigurationImpressionImprimante.UseVisualStyleBackColor = True
        '
        'btConfigurationEcrire
        '
        Me.btConfigurationEcrire.Location = New System.Drawing.Point(447, 314)
        Me.btConfigurationEcrire.Name = "btConfigurationEcrire"
        Me.btConfigurationEcrire.Size = New System.Drawing.Size(78, 23)
        Me.btConfigurationEcrire.TabIndex = 16
        Me.btConfigurationEcrire.Text = "btConfigurationEcrire"
        Me.btConfigurationEcrire.UseVisualStyleBackColor = True
        '
        'lblConfigurationTonaliteBoucle
        '
        Me.lblConfigurationTonaliteBoucle.AutoSize = True
        Me.lblConfigurationTonaliteBoucle.Location = New System.Drawing.Point(21, 318)
        Me.lblConfigurationTonaliteBoucle.Margin = New System.Windows.Forms.Padding(0, 3, 3, 0)
        Me.lblConfigurationTonaliteBoucle.Name = "lblConfigurationTonaliteBoucle"
        Me.lblConfigurationTonaliteBoucle.Size = New System.Drawing.Size(150, 13)
        Me.lblConfigurationTonaliteBoucle.TabIndex = 176
        Me.lblConfigurationTonaliteBoucle.Text = "lblConfigurationTonaliteBoucle"
        '
        'chkConfigurationConnexionDistantLiaisonSerie
        '
        Me.chkConfigurationConnexionDistantLiaisonSerie.AutoSize = True
        Me.chkConfigurationConnexionDistantLiaisonSerie.Checked = True
        Me.chkConfigurationConnexionDistantLiaisonSerie.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkConfigurationConnexionDistantLiaisonSerie.Location = New System.Drawing.Point(24, 151)
        Me.chkConfigurationConnexionDistantLiaisonSerie.Margin = New System.Windows.Forms.Padding(0, 2, 3, 3)
        Me.chkConfigurationConnexionDistantLiaisonSerie.Name = "chkConfigurationConnexionDistantLiaisonSerie"
        Me.chkConfigurationConnexionDistantLiaisonSerie.Size = New System.Drawing.Size(246, 17)
        Me.chkConfigurationConnexionDistantLiaisonSerie.TabIndex = 5
        Me.chkConfigurationConnexionDistantLiaisonSerie.Text = "chkConfigurationConnexionDistantLiaisonSerie"
        Me.chkConfigurationConnexionDistantLiaisonSerie.UseVisualStyleBackColor = True
        '
        'numConfigurationTonaliteBoucle
        '
        Me.numConfigurationTonaliteBoucle.Location = New System.Drawing.Point(241, 317)
        Me.numConfigurationTonaliteBoucle.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numConfigurationTonaliteBoucle.Name = "numConfigurationTonaliteBoucle"
        Me.numConfigurationTonaliteBoucle.Size = New System.Drawing.Size(68, 20)
        Me.numConfigurationTonaliteBoucle.TabIndex = 14
        '
        'lblConfigurationTypeBoucle
        '
        Me.lblConfigurationTypeBoucle.AutoSize = True
        Me.lblConfigurationTypeBoucle.Location = New System.Drawing.Point(21, 291)
        Me.lblConfigurationTypeBoucle.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationTypeBoucle.Name = "lblConfigurationTypeBoucle"
        Me.lblConfigurationTypeBoucle.Size = New System.Drawing.Size(136, 13)
        Me.lblConfigurationTypeBoucle.TabIndex = 176
        Me.lblConfigurationTypeBoucle.Text = "lblConfigurationTypeBoucle"
        '
        'cbConfigurationFuseauHoraire
        '
        Me.cbConfigurationFuseauHoraire.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConfigurationFuseauHoraire.FormattingEnabled = True
        Me.cbConfigurationFuseauHoraire.Location = New System.Drawing.Point(180, 89)
        Me.cbConfigurationFuseauHoraire.Name = "cbConfigurationFuseauHoraire"
        Me.cbConfigurationFuseauHoraire.Size = New System.Drawing.Size(130, 21)
        Me.cbConfigurationFuseauHoraire.TabIndex = 3
        '
        'btConfigurationLire
        '
        Me.btConfigurationLire.Location = New System.Drawing.Point(447, 285)
        Me.btConfigurationLire.Name = "btConfigurationLire"
        Me.btConfigurationLire.Size = New System.Drawing.Size(78, 23)
        Me.btConfigurationLire.TabIndex = 15
        Me.btConfigurationLire.Text = "btConfigurationLire"
        Me.btConfigurationLire.UseVisualStyleBackColor = True
        '
        'chkConfigurationDetecterNiveauMaximum
        '
        Me.chkConfigurationDetecterNiveauMaximum.AutoSize = True
        Me.chkConfigurationDetecterNiveauMaximum.Location = New System.Drawing.Point(24, 46)
        Me.chkConfigurationDetecterNiveauMaximum.Name = "chkConfigurationDetecterNiveauMaximum"
        Me.chkConfigurationDetecterNiveauMaximum.Size = New System.Drawing.Size(225, 17)
        Me.chkConfigurationDetecterNiveauMaximum.TabIndex = 1
        Me.chkConfigurationDetecterNiveauMaximum.Text = "chkConfigurationDetecterNiveauMaximum"
        Me.chkConfigurationDetecterNiveauMaximum.UseVisualStyleBackColor = True
        '
        'chkConfigurationTopSynchronisationTempsCourse
        '
        Me.chkConfigurationTopSynchronisationTempsCourse.AutoSize = True
        Me.chkConfigurationTopSynchronisationTempsCourse.Location = New System.Drawing.Point(24, 217)
        Me.chkConfigurationTopSynchronisationTempsCourse.Margin = New System.Windows.Forms.Padding(0, 2, 3, 3)
        Me.chkConfigurationTopSynchronisationTempsCourse.Name = "chkConfigurationTopSynchronisationTempsCourse"
        Me.chkConfigurationTopSynchronisationTempsCourse.Size = New System.Drawing.Size(265, 17)
        Me.chkConfigurationTopSynchronisationTempsCourse.TabIndex = 9
        Me.chkConfigurationTopSynchronisationTempsCourse.Text = "chkConfigurationTopSynchronisationTempsCourse"
        Me.chkConfigurationTopSynchronisationTempsCourse.UseVisualStyleBackColor = True
        '
        'chkConfigurationTopSynchronisationIntervalle
        '
        Me.chkConfigurationTopSynchronisationIntervalle.AutoSize = True
        Me.chkConfigurationTopSynchronisationIntervalle.Location = New System.Drawing.Point(24, 195)
        Me.chkConfigurationTopSynchronisationIntervalle.Margin = New System.Windows.Forms.Padding(0, 2, 3, 3)
        Me.chkConfigurationTopSynchronisationIntervalle.Name = "chkConfigurationTopSynchronisationIntervalle"
        Me.chkConfigurationTopSynchronisationIntervalle.Size = New System.Drawing.Size(243, 17)
        Me.chkConfigurationTopSynchronisationIntervalle.TabIndex = 7
        Me.chkConfigurationTopSynchronisationIntervalle.Text = "chkConfigurationTopSynchronisationIntervalle"
        Me.chkConfigurationTopSynchronisationIntervalle.UseVisualStyleBackColor = True
        '
        'cbConfigurationTypeBoucle
        '
        Me.cbConfigurationTypeBoucle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConfigurationTypeBoucle.FormattingEnabled = True
        Me.cbConfigurationTypeBoucle.Location = New System.Drawing.Point(180, 289)
        Me.cbConfigurationTypeBoucle.Name = "cbConfigurationTypeBoucle"
        Me.cbConfigurationTypeBoucle.Size = New System.Drawing.Size(129, 21)
        Me.cbConfigurationTypeBoucle.TabIndex = 12
        '
        'cbConfigurationTonaliteBoucle
        '
        Me.cbConfigurationTonaliteBoucle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConfigurationTonaliteBoucle.FormattingEnabled = True
        Me.cbConfigurationTonaliteBoucle.Location = New System.Drawing.Point(180, 316)
        Me.cbConfigurationTonaliteBoucle.Name = "cbConfigurationTonaliteBoucle"
        Me.cbConfigurationTonaliteBoucle.Size = New System.Drawing.Size(55, 21)
        Me.cbConfigurationTonaliteBoucle.TabIndex = 13
        '
        'chkConfigurationSynchronisationGPS
        '
        Me.chkConfigurationSynchronisationGPS.AutoSize = True
        Me.chkConfigurationSynchronisationGPS.Location = New System.Drawing.Point(24, 68)
        Me.chkConfigurationSynchronisationGPS.Margin = New System.Windows.Forms.Padding(0, 2, 3, 3)
        Me.chkConfigurationSynchronisationGPS.Name = "chkConfigurationSynchronisationGPS"
        Me.chkConfigurationSynchronisationGPS.Size = New System.Drawing.Size(203, 17)
        Me.chkConfigurationSynchronisationGPS.TabIndex = 2
        Me.chkConfigurationSynchronisationGPS.Text = "chkConfigurationSynchronisationGPS"
        Me.chkConfigurationSynchronisationGPS.UseVisualStyleBackColor = True
        '
        'cbConfigurationProtocole
        '
        Me.cbConfigurationProtocole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbConfigurationProtocole.FormattingEnabled = True
        Me.cbConfigurationProtocole.Location = New System.Drawing.Point(180, 262)
        Me.cbConfigurationProtocole.Name = "cbConfigurationProtocole"
        Me.cbConfigurationProtocole.Size = New System.Drawing.Size(129, 21)
        Me.cbConfigurationProtocole.TabIndex = 11
        '
        'numConfigurationTopSynchronisationIntervalle
        '
        Me.numConfigurationTopSynchronisationIntervalle.Location = New System.Drawing.Point(348, 193)
        Me.numConfigurationTopSynchronisationIntervalle.Name = "numConfigurationTopSynchronisationIntervalle"
        Me.numConfigurationTopSynchronisationIntervalle.Size = New System.Drawing.Size(58, 20)
        Me.numConfigurationTopSynchronisationIntervalle.TabIndex = 8
        '
        'dtConfigurationConfigurationTopSynchronisationTempsCourse
        '
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.CustomFormat = "HH : mm"
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.Location = New System.Drawing.Point(348, 218)
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.Name = "dtConfigurationConfigurationTopSynchronisationTempsCourse"
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.ShowUpDown = True
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.Size = New System.Drawing.Size(60, 20)
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.TabIndex = 10
        Me.dtConfigurationConfigurationTopSynchronisationTempsCourse.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
        '
        'lblConfigurationProtocole
        '
        Me.lblConfigurationProtocole.AutoSize = True
        Me.lblConfigurationProtocole.Location = New System.Drawing.Point(21, 264)
        Me.lblConfigurationProtocole.Margin = New System.Windows.Forms.Padding(3)
        Me.lblConfigurationProtocole.Name = "lblConfigurationProtocole"
        Me.lblConfigurationProtocole.Size = New System.Drawing.Size(124, 13)
        Me.lblConfigurationProtocole.TabIndex = 168
        Me.lblConfigurationProtocole.Text = "lblConfigurationProtocole"
        '
        'lblConfigurationFuseauHoraire
        '
        Me.lblConfigurationFuseauHoraire.AutoSize = True
        Me.lblConfigurationFuseauHoraire.Location = New System.Drawing.Point(41, 91)
        Me.lblConfigurationFuseauHoraire.Margin = New System.Windows.Forms.Padding(30, 3, 3, 0)
        Me.lblConfigurationFuseauHoraire.Name = "lblConfigurationFuseauHoraire"
        Me.lblConfigurationFuseauHoraire.Size = New System.Drawing.Size(148, 13)
        Me.lblConfigurationFuseauHoraire.TabIndex = 171
        Me.lblConfigurationFuseauHoraire.Text = "lblConfigurationFuseauHoraire"
        '
        'tpCommandes
        '
        Me.tpCommandes.Controls.Add(Me.gbCommandesDecodeur)
        Me.tpCommandes.Controls.Add(Me.gbConnexion)
        Me.tpCommandes.Controls.Add(Me.gbDecodeurDistant)
        Me.tpCommandes.Controls.Add(Me.gbDecodeurDistantRFID)
        Me.tpCommandes.Controls.Add(Me.gbDateHeureDecodeur)
        Me.tpCommandes.Location = New System.Drawing.Point(4, 22)
        Me.tpCommandes.Name = "tpCommandes"
        Me.tpCommandes.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCommandes.Size = New System.Drawing.Size(553, 559)
        Me.tpCommandes.TabIndex = 0
        Me.tpCommandes.Text = "tpCommandes"
        Me.tpCommandes.UseVisualStyleBackColor = True
        '
        'gbCommandesDecodeur
        '
        Me.gbCommandesDecodeur.Controls.Add(Me.chkEtatAuto)
        Me.gbCommandesDecodeur.Controls.Add(Me.btDemarrer)
        Me.gbCommandesDecodeur.Controls.Add(Me.lblBruitBoucleBOX)
        Me.gbCommandesDecodeur.Controls.Add(Me.btEffacer)
        Me.gbCommandesDecodeur.Controls.Add(Me.btEtat)
        Me.gbCommandesDecodeur.Controls.Add(Me.numNiveauSTA)
        Me.gbCommandesDecodeur.Controls.Add(Me.lblBruitBoucleSTA)
        Me.gbCommandesDecodeur.Controls.Add(Me.btRepeter)
        Me.gbCommandesDecodeur.Controls.Add(Me.txtLog)
        Me.gbCommandesDecodeur.Controls.Add(Me.lblNiveauSTA)
        Me.gbCommandesDecodeur.Controls.Add(Me.numNiveauBOX)
        Me.gbCommandesDecodeur.Controls.Add(Me.btAcquitter)
        Me.gbCommandesDecodeur.Controls.Add(Me.btArreter)
        Me.gbCommandesDecodeur.Controls.Add(Me.lblNiveauBOX)
        Me.gbCommandesDecodeur.DoubleBuffered = False
        Me.gbCommandesDecodeur.Image = My.Resources.Resources.Chronometre24x24
        Me.gbCommandesDecodeur.Location = New System.Drawing.Point(6, 197)
        Me.gbCommandesDecodeur.Name = "gbCommandesDecodeur"
        Me.gbCommandesDecodeur.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbCommandesDecodeur.Size = New System.Drawing.Size(541, 221)
        Me.gbCommandesDecodeur.TabIndex = 1
        Me.gbCommandesDecodeur.Text = "gbCommandesDecodeur"
        Me.gbCommandesDecodeur.TextColor = System.Drawing.Color.Black
        Me.gbCommandesDecodeur.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbCommandesDecodeur.UtiliserGDI = True
        '
        'chkEtatAuto
        '
        Me.chkEtatAuto.AutoSize = True
        Me.chkEtatAuto.Location = New System.Drawing.Point(24, 195)
        Me.chkEtatAuto.Name = "chkEtatAuto"
        Me.chkEtatAuto.Size = New System.Drawing.Size(85, 17)
        Me.chkEtatAuto.TabIndex = 9
        Me.chkEtatAuto.Text = "chkEtatAuto"
        Me.chkEtatAuto.UseVisualStyleBackColor = True
        '
        'btDemarrer
        '
        Me.btDemarrer.Image = My.Resources.Resources.ChronometreDemarrer24x24
        Me.btDemarrer.Location = New System.Drawing.Point(24, 31)
        Me.btDemarrer.Name = "btDemarrer"
        Me.btDemarrer.Size = New System.Drawing.Size(42, 32)
        Me.btDemarrer.TabIndex = 0
        Me.btDemarrer.UseVisualStyleBackColor = True
        '
        'lblBruitBoucleBOX
        '
        Me.lblBruitBoucleBOX.AutoSize = True
        Me.lblBruitBoucleBOX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBruitBoucleBOX.Location = New System.Drawing.Point(432, 196)
        Me.lblBruitBoucleBOX.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBruitBoucleBOX.Name = "lblBruitBoucleBOX"
        Me.lblBruitBoucleBOX.Size = New System.Drawing.Size(93, 13)
        Me.lblBruitBoucleBOX.TabIndex = 168
        Me.lblBruitBoucleBOX.Text = "lblBruitBoucleBOX"
        '
        'btEffacer
        '
        Me.btEffacer.Image = My.Resources.Resources.TexteSupprimer24x24
        Me.btEffacer.Location = New System.Drawing.Point(264, 31)
        Me.btEffacer.Name = "btEffacer"
        Me.btEffacer.Size = New System.Drawing.Size(42, 32)
        Me.btEffacer.TabIndex = 5
        Me.btEffacer.UseVisualStyleBackColor = True
        '
        'btEtat
        '
        Me.btEtat.Image = My.Resources.Resources.ChronometreEtat24x24
        Me.btEtat.Location = New System.Drawing.Point(120, 31)
        Me.btEtat.Name = "btEtat"
        Me.btEtat.Size = New System.Drawing.Size(42, 32)
        Me.btEtat.TabIndex = 2
        Me.btEtat.UseVisualStyleBackColor = True
        '
        'numNiveauSTA
        '
        Me.numNiveauSTA.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numNiveauSTA.Location = New System.Drawing.Point(474, 23)
        Me.numNiveauSTA.Margin = New System.Windows.Forms.Padding(3, 2, 3, 3)
        Me.numNiveauSTA.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numNiveauSTA.Name = "numNiveauSTA"
        Me.numNiveauSTA.Size = New System.Drawing.Size(51, 20)
        Me.numNiveauSTA.TabIndex = 7
        '
        'lblBruitBoucleSTA
        '
        Me.lblBruitBoucleSTA.AutoSize = True
        Me.lblBruitBoucleSTA.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBruitBoucleSTA.Location = New System.Drawing.Point(315, 196)
        Me.lblBruitBoucleSTA.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBruitBoucleSTA.Name = "lblBruitBoucleSTA"
        Me.lblBruitBoucleSTA.Size = New System.Drawing.Size(92, 13)
        Me.lblBruitBoucleSTA.TabIndex = 168
        Me.lblBruitBoucleSTA.Text = "lblBruitBoucleSTA"
        '
        'btRepeter
        '
        Me.btRepeter.Image = My.Resources.Resources.PassageRepeter24x24
        Me.btRepeter.Location = New System.Drawing.Point(216, 31)
        Me.btRepeter.Name = "btRepeter"
        Me.btRepeter.Size = New System.Drawing.Size(42, 32)
        Me.btRepeter.TabIndex = 4
        Me.btRepeter.UseVisualStyleBackColor = True
        '
        'txtLog
        '
        Me.txtLog.ActiverSaisieNumerique = False
        Me.txtLog.ActiverTexteInformation = False
        Me.txtLog.CouleurTexte = System.Drawing.SystemColors.WindowText
        Me.txtLog.CouleurTexteInformation = System.Drawing.Color.Gray
        Me.txtLog.Font = New System.Drawing.Font("Courier New", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLog.Location = New System.Drawing.Point(24, 74)
        Me.txtLog.Multiline = True
        Me.txtLog.Name = "txtLog"
        Me.txtLog.ReadOnly = True
        Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtLog.Size = New System.Drawing.Size(501, 113)
        Me.txtLog.TabIndex = 6
        Me.txtLog.TexteInformation = ""
        '
        'lblNiveauSTA
        '
        Me.lblNiveauSTA.AutoSize = True
        Me.lblNiveauSTA.Location = New System.Drawing.Point(396, 24)
        Me.lblNiveauSTA.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNiveauSTA.Name = "lblNiveauSTA"
        Me.lblNiveauSTA.Size = New System.Drawing.Size(72, 13)
        Me.lblNiveauSTA.TabIndex = 168
        Me.lblNiveauSTA.Text = "lblNiveauSTA"
        '
        'numNiveauBOX
        '
        Me.numNiveauBOX.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        Me.numNiveauBOX.Location = New System.Drawing.Point(474, 48)
        Me.numNiveauBOX.Margin = New System.Windows.Forms.Padding(3, 2, 0, 3)
        Me.numNiveauBOX.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.numNiveauBOX.Name = "numNiveauBOX"
        Me.numNiveauBOX.Size = New System.Drawing.Size(51, 20)
        Me.numNiveauBOX.TabIndex = 8
        '
        'btAcquitter
        '
        Me.btAcquitter.Image = My.Resources.Resources.PassageAcquitter24x24
        Me.btAcquitter.Location = New System.Drawing.Point(168, 31)
        Me.btAcquitter.Name = "btAcquitter"
        Me.btAcquitter.Size = New System.Drawing.Size(42, 32)
        Me.btAcquitter.TabIndex = 3
        Me.btAcquitter.UseVisualStyleBackColor = True
        '
        'btArreter
        '
        Me.btArreter.Image = My.Resources.Resources.ChronometreArreter24x24
        Me.btArreter.Location = New System.Drawing.Point(72, 31)
        Me.btArreter.Name = "btArreter"
        Me.btArreter.Size = New System.Drawing.Size(42, 32)
        Me.btArreter.TabIndex = 1
        Me.btArreter.UseVisualStyleBackColor = True
        '
        'lblNiveauBOX
        '
        Me.lblNiveauBOX.AutoSize = True
        Me.lblNiveauBOX.Location = New System.Drawing.Point(395, 49)
        Me.lblNiveauBOX.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNiveauBOX.Name = "lblNiveauBOX"
        Me.lblNiveauBOX.Size = New System.Drawing.Size(73, 13)
        Me.lblNiveauBOX.TabIndex = 1
        Me.lblNiveauBOX.Text = "lblNiveauBOX"
        '
        'gbConnexion
        '
        Me.gbConnexion.Controls.Add(Me.btRechercher)
        Me.gbConnexion.Controls.Add(Me.numPortLocal)
        Me.gbConnexion.Controls.Add(Me.lblPortLocal)
        Me.gbConnexion.Controls.Add(Me.numPortDestination)
        Me.gbConnexion.Controls.Add(Me.lblPortDestination)
        Me.gbConnexion.Controls.Add(Me.lblConnecter)
        Me.gbConnexion.Controls.Add(Me.rbPortSerie)
        Me.gbConnexion.Controls.Add(Me.cbPortSerie)
        Me.gbConnexion.Controls.Add(Me.rbAdresseIp)
        Me.gbConnexion.Controls.Add(Me.btRafraichirPortSerie)
        Me.gbConnexion.Controls.Add(Me.cbProtocole)
        Me.gbConnexion.Controls.Add(Me.lblProtocole)
        Me.gbConnexion.Controls.Add(Me.ipAdresse)
        Me.gbConnexion.Controls.Add(Me.btConnecter)
        Me.gbConnexion.DoubleBuffered = False
        Me.gbConnexion.Image = My.Resources.Resources.Connexion24x24
        Me.gbConnexion.Location = New System.Drawing.Point(6, 6)
        Me.gbConnexion.Name = "gbConnexion"
        Me.gbConnexion.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbConnexion.Size = New System.Drawing.Size(541, 185)
        Me.gbConnexion.TabIndex = 0
        Me.gbConnexion.Text = "gbConnexion"
        Me.gbConnexion.TextColor = System.Drawing.Color.Black
        Me.gbConnexion.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbConnexion.UtiliserGDI = True
        '
        'btRechercher
        '
        Me.btRechercher.Image = My.Resources.Resources.Rechercher16x16
        Me.btRechercher.Location = New System.Drawing.Point(318, 52)
        Me.btRechercher.Name = "btRechercher"
        Me.btRechercher.Size = New System.Drawing.Size(32, 24)
        Me.btRechercher.TabIndex = 171
        Me.btRechercher.UseVisualStyleBackColor = True
        '
        'numPortLocal
        '
        Me.numPortLocal.Enabled = False
        Me.numPortLocal.Location = New System.Drawing.Point(181, 106)
        Me.numPortLocal.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPortLocal.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numPortLocal.Name = "numPortLocal"
        Me.numPortLocal.Size = New System.Drawing.Size(75, 20)
        Me.numPortLocal.TabIndex = 6
        Me.numPortLocal.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblPortLocal
        '
        Me.lblPortLocal.AutoSize = True
        Me.lblPortLocal.Enabled = False
        Me.lblPortLocal.Location = New System.Drawing.Point(41, 107)
        Me.lblPortLocal.Name = "lblPortLocal"
        Me.lblPortLocal.Size = New System.Drawing.Size(62, 13)
        Me.lblPortLocal.TabIndex = 170
        Me.lblPortLocal.Text = "lblPortLocal"
        '
        'numPortDestination
        '
        Me.numPortDestination.Enabled = False
        Me.numPortDestination.Location = New System.Drawing.Point(181, 80)
        Me.numPortDestination.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPortDestination.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numPortDestination.Name = "numPortDestination"
        Me.numPortDestination.Size = New System.Drawing.Size(75, 20)
        Me.numPortDestination.TabIndex = 5
        Me.numPortDestination.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblPortDestination
        '
        Me.lblPortDestination.AutoSize = True
        Me.lblPortDestination.Enabled = False
        Me.lblPortDestination.Location = New System.Drawing.Point(41, 81)
        Me.lblPortDestination.Name = "lblPortDestination"
        Me.lblPortDestination.Size = New System.Drawing.Size(89, 13)
        Me.lblPortDestination.TabIndex = 170
        Me.lblPortDestination.Text = "lblPortDestination"
        '
        'lblConnecter
        '
        Me.lblConnecter.Location = New System.Drawing.Point(287, 165)
        Me.lblConnecter.Name = "lblConnecter"
        Me.lblConnecter.Size = New System.Drawing.Size(181, 13)
        Me.lblConnecter.TabIndex = 169
        Me.lblConnecter.Text = "lblConnecter"
        Me.lblConnecter.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'rbPortSerie
        '
        Me.rbPortSerie.AutoSize = True
        Me.rbPortSerie.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbPortSerie.Checked = True
        Me.rbPortSerie.Location = New System.Drawing.Point(24, 23)
        Me.rbPortSerie.Name = "rbPortSerie"
        Me.rbPortSerie.Size = New System.Drawing.Size(77, 17)
        Me.rbPortSerie.TabIndex = 0
        Me.rbPortSerie.TabStop = True
        Me.rbPortSerie.Text = "rbPortSerie"
        Me.rbPortSerie.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbPortSerie.UseVisualStyleBackColor = True
        '
        'cbPortSerie
        '
        Me.cbPortSerie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbPortSerie.FormattingEnabled = True
        Me.cbPortSerie.Location = New System.Drawing.Point(181, 23)
        Me.cbPortSerie.Name = "cbPortSerie"
        Me.cbPortSerie.Size = New System.Drawing.Size(75, 21)
        Me.cbPortSerie.TabIndex = 1
        '
        'rbAdresseIp
        '
        Me.rbAdresseIp.AutoSize = True
        Me.rbAdresseIp.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbAdresseIp.Location = New System.Drawing.Point(24, 53)
        Me.rbAdresseIp.Name = "rbAdresseIp"
        Me.rbAdresseIp.Size = New System.Drawing.Size(81, 17)
        Me.rbAdresseIp.TabIndex = 3
        Me.rbAdresseIp.Text = "rbAdresseIp"
        Me.rbAdresseIp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.rbAdresseIp.UseVisualStyleBackColor = True
        '
        'btRafraichirPortSerie
        '
        Me.btRafraichirPortSerie.Image = My.Resources.Resources.Rafraichir16x16
        Me.btRafraichirPortSerie.Location = New System.Drawing.Point(262, 22)
        Me.btRafraichirPortSerie.Name = "btRafraichirPortSerie"
        Me.btRafraichirPortSerie.Size = New System.Drawing.Size(32, 24)
        Me.btRafraichirPortSerie.TabIndex = 2
        Me.btRafraichirPortSerie.UseVisualStyleBackColor = True
        '
        'cbProtocole
        '
        Me.cbProtocole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProtocole.FormattingEnabled = True
        Me.cbProtocole.Location = New System.Drawing.Point(181, 141)
        Me.cbProtocole.Name = "cbProtocole"
        Me.cbProtocole.Size = New System.Drawing.Size(184, 21)
        Me.cbProtocole.TabIndex = 7
        '
        'lblProtocole
        '
        Me.lblProtocole.AutoSize = True
        Me.lblProtocole.Location = New System.Drawing.Point(24, 143)
        Me.lblProtocole.Margin = New System.Windows.Forms.Padding(3)
        Me.lblProtocole.Name = "lblProtocole"
        Me.lblProtocole.Size = New System.Drawing.Size(62, 13)
        Me.lblProtocole.TabIndex = 168
        Me.lblProtocole.Text = "lblProtocole"
        '
        'ipAdresse
        '
        Me.ipAdresse.DoubleBuffered = False
        Me.ipAdresse.Enabled = False
        Me.ipAdresse.InterceptArrowKeys = False
        Me.ipAdresse.Location = New System.Drawing.Point(181, 54)
        Me.ipAdresse.Name = "ipAdresse"
        Me.ipAdresse.Size = New System.Drawing.Size(129, 20)
        Me.ipAdresse.TabIndex = 4
        Me.ipAdresse.Text = "000 . 000 . 000 . 000"
        '
        'btConnecter
        '
        Me.btConnecter.Location = New System.Drawing.Point(390, 140)
        Me.btConnecter.Name = "btConnecter"
        Me.btConnecter.Size = New System.Drawing.Size(78, 23)
        Me.btConnecter.TabIndex = 8
        Me.btConnecter.Text = "btConnecter"
        Me.btConnecter.UseVisualStyleBackColor = True
        '
        'gbDecodeurDistant
        '
        Me.gbDecodeurDistant.Controls.Add(Me.btEnvoyerNiveauBoucleDistant2)
        Me.gbDecodeurDistant.Controls.Add(Me.btEnvoyerNiveauBoucleDistant1)
        Me.gbDecodeurDistant.Controls.Add(Me.lblBoucleDistant)
        Me.gbDecodeurDistant.Controls.Add(Me.btEnvoyerGps)
        Me.gbDecodeurDistant.Controls.Add(Me.cbBoucleDistant)
        Me.gbDecodeurDistant.Controls.Add(Me.lblEnvoyerGps)
        Me.gbDecodeurDistant.Controls.Add(Me.btEnvoyerBoucleDistant)
        Me.gbDecodeurDistant.Controls.Add(Me.btEnvoyerNiveauBoucleDistant)
        Me.gbDecodeurDistant.Controls.Add(Me.lblNiveauBoucleDistant)
        Me.gbDecodeurDistant.DoubleBuffered = False
        Me.gbDecodeurDistant.Image = My.Resources.Resources.Roue24x24
        Me.gbDecodeurDistant.Location = New System.Drawing.Point(6, 424)
        Me.gbDecodeurDistant.Name = "gbDecodeurDistant"
        Me.gbDecodeurDistant.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbDecodeurDistant.Size = New System.Drawing.Size(541, 127)
        Me.gbDecodeurDistant.TabIndex = 3
        Me.gbDecodeurDistant.Text = "gbDecodeurDistant"
        Me.gbDecodeurDistant.TextColor = System.Drawing.Color.Black
        Me.gbDecodeurDistant.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDecodeurDistant.UtiliserGDI = True
        '
        'btEnvoyerNiveauBoucleDistant2
        '
        Me.btEnvoyerNiveauBoucleDistant2.Location = New System.Drawing.Point(228, 58)
        Me.btEnvoyerNiveauBoucleDistant2.Name = "btEnvoyerNiveauBoucleDistant2"
        Me.btEnvoyerNiveauBoucleDistant2.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerNiveauBoucleDistant2.TabIndex = 170
        Me.btEnvoyerNiveauBoucleDistant2.Text = "btEnvoyerNiveauBoucleDistant2"
        Me.btEnvoyerNiveauBoucleDistant2.UseVisualStyleBackColor = True
        '
        'btEnvoyerNiveauBoucleDistant1
        '
        Me.btEnvoyerNiveauBoucleDistant1.Location = New System.Drawing.Point(138, 58)
        Me.btEnvoyerNiveauBoucleDistant1.Name = "btEnvoyerNiveauBoucleDistant1"
        Me.btEnvoyerNiveauBoucleDistant1.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerNiveauBoucleDistant1.TabIndex = 169
        Me.btEnvoyerNiveauBoucleDistant1.Text = "btEnvoyerNiveauBoucleDistant1"
        Me.btEnvoyerNiveauBoucleDistant1.UseVisualStyleBackColor = True
        '
        'lblBoucleDistant
        '
        Me.lblBoucleDistant.AutoSize = True
        Me.lblBoucleDistant.Location = New System.Drawing.Point(21, 23)
        Me.lblBoucleDistant.Margin = New System.Windows.Forms.Padding(3)
        Me.lblBoucleDistant.Name = "lblBoucleDistant"
        Me.lblBoucleDistant.Size = New System.Drawing.Size(83, 13)
        Me.lblBoucleDistant.TabIndex = 168
        Me.lblBoucleDistant.Text = "lblBoucleDistant"
        '
        'btEnvoyerGps
        '
        Me.btEnvoyerGps.Location = New System.Drawing.Point(138, 97)
        Me.btEnvoyerGps.Name = "btEnvoyerGps"
        Me.btEnvoyerGps.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerGps.TabIndex = 3
        Me.btEnvoyerGps.Text = "btEnvoyerGps"
        Me.btEnvoyerGps.UseVisualStyleBackColor = True
        '
        'cbBoucleDistant
        '
        Me.cbBoucleDistant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBoucleDistant.FormattingEnabled = True
        Me.cbBoucleDistant.Items.AddRange(New Object() {"B01", "B02", "B03", "B04", "B05", "B06", "B07", "B08"})
        Me.cbBoucleDistant.Location = New System.Drawing.Point(138, 21)
        Me.cbBoucleDistant.Name = "cbBoucleDistant"
        Me.cbBoucleDistant.Size = New System.Drawing.Size(78, 21)
        Me.cbBoucleDistant.Sorted = True
        Me.cbBoucleDistant.TabIndex = 0
        '
        'lblEnvoyerGps
        '
        Me.lblEnvoyerGps.AutoSize = True
        Me.lblEnvoyerGps.Location = New System.Drawing.Point(21, 101)
        Me.lblEnvoyerGps.Margin = New System.Windows.Forms.Padding(3)
        Me.lblEnvoyerGps.Name = "lblEnvoyerGps"
        Me.lblEnvoyerGps.Size = New System.Drawing.Size(75, 13)
        Me.lblEnvoyerGps.TabIndex = 168
        Me.lblEnvoyerGps.Text = "lblEnvoyerGps"
        '
        'btEnvoyerBoucleDistant
        '
        Me.btEnvoyerBoucleDistant.Location = New System.Drawing.Point(228, 20)
        Me.btEnvoyerBoucleDistant.Name = "btEnvoyerBoucleDistant"
        Me.btEnvoyerBoucleDistant.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerBoucleDistant.TabIndex = 1
        Me.btEnvoyerBoucleDistant.Text = "btEnvoyerBoucleDistant"
        Me.btEnvoyerBoucleDistant.UseVisualStyleBackColor = True
        '
        'btEnvoyerNiveauBoucleDistant
        '
        Me.btEnvoyerNiveauBoucleDistant.Location = New System.Drawing.Point(318, 58)
        Me.btEnvoyerNiveauBoucleDistant.Name = "btEnvoyerNiveauBoucleDistant"
        Me.btEnvoyerNiveauBoucleDistant.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerNiveauBoucleDistant.TabIndex = 2
        Me.btEnvoyerNiveauBoucleDistant.Text = "btEnvoyerNiveauBoucleDistant"
        Me.btEnvoyerNiveauBoucleDistant.UseVisualStyleBackColor = True
        Me.btEnvoyerNiveauBoucleDistant.Visible = False
        '
        'lblNiveauBoucleDistant
        '
        Me.lblNiveauBoucleDistant.AutoSize = True
        Me.lblNiveauBoucleDistant.Location = New System.Drawing.Point(21, 61)
        Me.lblNiveauBoucleDistant.Margin = New System.Windows.Forms.Padding(3)
        Me.lblNiveauBoucleDistant.Name = "lblNiveauBoucleDistant"
        Me.lblNiveauBoucleDistant.Size = New System.Drawing.Size(117, 13)
        Me.lblNiveauBoucleDistant.TabIndex = 168
        Me.lblNiveauBoucleDistant.Text = "lblNiveauBoucleDistant"
        '
        'gbDecodeurDistantRFID
        '
        Me.gbDecodeurDistantRFID.Controls.Add(Me.numCanalRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.lblCanalRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.lblAntenneRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.cbAntenneRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.btAntenneRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.lblProtocoleRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.cbProtocoleRFID)
        Me.gbDecodeurDistantRFID.Controls.Add(Me.btProtocoleRFID)
        Me.gbDecodeurDistantRFID.DoubleBuffered = False
        Me.gbDecodeurDistantRFID.Image = My.Resources.Resources.Roue24x24
        Me.gbDecodeurDistantRFID.Location = New System.Drawing.Point(6, 424)
        Me.gbDecodeurDistantRFID.Name = "gbDecodeurDistantRFID"
        Me.gbDecodeurDistantRFID.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbDecodeurDistantRFID.Size = New System.Drawing.Size(541, 127)
        Me.gbDecodeurDistantRFID.TabIndex = 171
        Me.gbDecodeurDistantRFID.Text = "gbDecodeurDistantRFID"
        Me.gbDecodeurDistantRFID.TextColor = System.Drawing.Color.Black
        Me.gbDecodeurDistantRFID.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDecodeurDistantRFID.UtiliserGDI = True
        '
        'numCanalRFID
        '
        Me.numCanalRFID.Enabled = False
        Me.numCanalRFID.Location = New System.Drawing.Point(138, 52)
        Me.numCanalRFID.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.numCanalRFID.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numCanalRFID.Name = "numCanalRFID"
        Me.numCanalRFID.Size = New System.Drawing.Size(75, 20)
        Me.numCanalRFID.TabIndex = 173
        Me.numCanalRFID.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblCanalRFID
        '
        Me.lblCanalRFID.AutoSize = True
        Me.lblCanalRFID.Location = New System.Drawing.Point(21, 53)
        Me.lblCanalRFID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblCanalRFID.Name = "lblCanalRFID"
        Me.lblCanalRFID.Size = New System.Drawing.Size(69, 13)
        Me.lblCanalRFID.TabIndex = 172
        Me.lblCanalRFID.Text = "lblCanalRFID"
        '
        'lblAntenneRFID
        '
        Me.lblAntenneRFID.AutoSize = True
        Me.lblAntenneRFID.Location = New System.Drawing.Point(19, 84)
        Me.lblAntenneRFID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblAntenneRFID.Name = "lblAntenneRFID"
        Me.lblAntenneRFID.Size = New System.Drawing.Size(82, 13)
        Me.lblAntenneRFID.TabIndex = 171
        Me.lblAntenneRFID.Text = "lblAntenneRFID"
        '
        'cbAntenneRFID
        '
        Me.cbAntenneRFID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAntenneRFID.FormattingEnabled = True
        Me.cbAntenneRFID.Items.AddRange(New Object() {"B01", "B02", "B03", "B04", "B05", "B06", "B07", "B08"})
        Me.cbAntenneRFID.Location = New System.Drawing.Point(138, 82)
        Me.cbAntenneRFID.Name = "cbAntenneRFID"
        Me.cbAntenneRFID.Size = New System.Drawing.Size(227, 21)
        Me.cbAntenneRFID.Sorted = True
        Me.cbAntenneRFID.TabIndex = 169
        '
        'btAntenneRFID
        '
        Me.btAntenneRFID.Location = New System.Drawing.Point(390, 80)
        Me.btAntenneRFID.Name = "btAntenneRFID"
        Me.btAntenneRFID.Size = New System.Drawing.Size(78, 23)
        Me.btAntenneRFID.TabIndex = 170
        Me.btAntenneRFID.Text = "btAntenneRFID"
        Me.btAntenneRFID.UseVisualStyleBackColor = True
        '
        'lblProtocoleRFID
        '
        Me.lblProtocoleRFID.AutoSize = True
        Me.lblProtocoleRFID.Location = New System.Drawing.Point(21, 23)
        Me.lblProtocoleRFID.Margin = New System.Windows.Forms.Padding(3)
        Me.lblProtocoleRFID.Name = "lblProtocoleRFID"
        Me.lblProtocoleRFID.Size = New System.Drawing.Size(87, 13)
        Me.lblProtocoleRFID.TabIndex = 168
        Me.lblProtocoleRFID.Text = "lblProtocoleRFID"
        '
        'cbProtocoleRFID
        '
        Me.cbProtocoleRFID.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbProtocoleRFID.FormattingEnabled = True
        Me.cbProtocoleRFID.Items.AddRange(New Object() {"B01", "B02", "B03", "B04", "B05", "B06", "B07", "B08"})
        Me.cbProtocoleRFID.Location = New System.Drawing.Point(138, 21)
        Me.cbProtocoleRFID.Name = "cbProtocoleRFID"
        Me.cbProtocoleRFID.Size = New System.Drawing.Size(227, 21)
        Me.cbProtocoleRFID.TabIndex = 0
        '
        'btProtocoleRFID
        '
        Me.btProtocoleRFID.Location = New System.Drawing.Point(390, 20)
        Me.btProtocoleRFID.Name = "btProtocoleRFID"
        Me.btProtocoleRFID.Size = New System.Drawing.Size(78, 23)
        Me.btProtocoleRFID.TabIndex = 1
        Me.btProtocoleRFID.Text = "btProtocoleRFID"
        Me.btProtocoleRFID.UseVisualStyleBackColor = True
        '
        'gbDateHeureDecodeur
        '
        Me.gbDateHeureDecodeur.Controls.Add(Me.pHeureDecodeur)
        Me.gbDateHeureDecodeur.Controls.Add(Me.pDateDecodeur)
        Me.gbDateHeureDecodeur.DoubleBuffered = False
        Me.gbDateHeureDecodeur.Image = My.Resources.Resources.DateHeure24x24
        Me.gbDateHeureDecodeur.Location = New System.Drawing.Point(6, 424)
        Me.gbDateHeureDecodeur.Name = "gbDateHeureDecodeur"
        Me.gbDateHeureDecodeur.Padding = New System.Windows.Forms.Padding(21, 20, 13, 0)
        Me.gbDateHeureDecodeur.Size = New System.Drawing.Size(541, 127)
        Me.gbDateHeureDecodeur.TabIndex = 2
        Me.gbDateHeureDecodeur.Text = "gbDateHeureDecodeur"
        Me.gbDateHeureDecodeur.TextColor = System.Drawing.Color.Black
        Me.gbDateHeureDecodeur.TextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gbDateHeureDecodeur.UtiliserGDI = True
        '
        'pHeureDecodeur
        '
        Me.pHeureDecodeur.Controls.Add(Me.btEnvoyerHeureDecodeur)
        Me.pHeureDecodeur.Controls.Add(Me.rbHeurePC)
        Me.pHeureDecodeur.Controls.Add(Me.dtHeurePersonnalise)
        Me.pHeureDecodeur.Controls.Add(Me.rbHeurePersonalise)
        Me.pHeureDecodeur.Location = New System.Drawing.Point(290, 31)
        Me.pHeureDecodeur.Name = "pHeureDecodeur"
        Me.pHeureDecodeur.Size = New System.Drawing.Size(214, 60)
        Me.pHeureDecodeur.TabIndex = 1
        '
        'btEnvoyerHeureDecodeur
        '
        Me.btEnvoyerHeureDecodeur.Location = New System.Drawing.Point(136, 26)
        Me.btEnvoyerHeureDecodeur.Name = "btEnvoyerHeureDecodeur"
        Me.btEnvoyerHeureDecodeur.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerHeureDecodeur.TabIndex = 3
        Me.btEnvoyerHeureDecodeur.Text = "btEnvoyerHeureDecodeur"
        Me.btEnvoyerHeureDecodeur.UseVisualStyleBackColor = True
        '
        'rbHeurePC
        '
        Me.rbHeurePC.AutoSize = True
        Me.rbHeurePC.Checked = True
        Me.rbHeurePC.Location = New System.Drawing.Point(0, 3)
        Me.rbHeurePC.Name = "rbHeurePC"
        Me.rbHeurePC.Size = New System.Drawing.Size(77, 17)
        Me.rbHeurePC.TabIndex = 0
        Me.rbHeurePC.TabStop = True
        Me.rbHeurePC.Text = "rbHeurePC"
        Me.rbHeurePC.UseVisualStyleBackColor = True
        '
        'dtHeurePersonnalise
        '
        Me.dtHeurePersonnalise.CustomFormat = "HH : mm : ss"
        Me.dtHeurePersonnalise.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtHeurePersonnalise.Location = New System.Drawing.Point(20, 27)
        Me.dtHeurePersonnalise.Name = "dtHeurePersonnalise"
        Me.dtHeurePersonnalise.ShowUpDown = True
        Me.dtHeurePersonnalise.Size = New System.Drawing.Size(91, 20)
        Me.dtHeurePersonnalise.TabIndex = 2
        Me.dtHeurePersonnalise.Value = New Date(2009, 6, 18, 0, 0, 0, 0)
        '
        'rbHeurePersonalise
        '
        Me.rbHeurePersonalise.AutoSize = True
        Me.rbHeurePersonalise.Location = New System.Drawing.Point(0, 31)
        Me.rbHeurePersonalise.Name = "rbHeurePersonalise"
        Me.rbHeurePersonalise.Size = New System.Drawing.Size(14, 13)
        Me.rbHeurePersonalise.TabIndex = 1
        Me.rbHeurePersonalise.UseVisualStyleBackColor = True
        '
        'pDateDecodeur
        '
        Me.pDateDecodeur.Controls.Add(Me.btEnvoyerDateDecodeur)
        Me.pDateDecodeur.Controls.Add(Me.rbDatePC)
        Me.pDateDecodeur.Controls.Add(Me.dtDatePersonnalise)
        Me.pDateDecodeur.Controls.Add(Me.rbDatePersonalise)
        Me.pDateDecodeur.Location = New System.Drawing.Point(24, 31)
        Me.pDateDecodeur.Name = "pDateDecodeur"
        Me.pDateDecodeur.Size = New System.Drawing.Size(248, 60)
        Me.pDateDecodeur.TabIndex = 0
        '
        'btEnvoyerDateDecodeur
        '
        Me.btEnvoyerDateDecodeur.Location = New System.Drawing.Point(157, 27)
        Me.btEnvoyerDateDecodeur.Name = "btEnvoyerDateDecodeur"
        Me.btEnvoyerDateDecodeur.Size = New System.Drawing.Size(78, 23)
        Me.btEnvoyerDateDecodeur.TabIndex = 3
        Me.btEnvoyerDateDecodeur.Text = "btEnvoyerDateDecodeur"
        Me.btEnvoyerDateDecodeur.UseVisualStyleBackColor = True
        '
        'rbDatePC
        '
        Me.rbDatePC.AutoSize = True
        Me.rbDatePC.Checked = True
        Me.rbDatePC.Location = New System.Drawing.Point(0, 3)
        Me.rbDatePC.Name = "rbDatePC"
        Me.rbDatePC.Size = New System.Drawing.Size(71, 17)
        Me.rbDatePC.TabIndex = 0
        Me.rbDatePC.TabStop = True
        Me.rbDatePC.Text = "rbDatePC"
        Me.rbDatePC.UseVisualStyleBackColor = True
        '
        'dtDatePersonnalise
        '
        Me.dtDatePersonnalise.CustomFormat = "dd / MM / yyyy"
        Me.dtDatePersonnalise.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtDatePersonnalise.Location = New System.Drawing.Point(20, 28)
        Me.dtDatePersonnalise.Name = "dtDatePersonnalise"
        Me.dtDatePersonnalise.Size = New System.Drawing.Size(118, 20)
        Me.dtDatePersonnalise.TabIndex = 2
        Me.dtDatePersonnalise.Value = New Date(2009, 6, 18, 12, 0, 0, 0)
        '
        'rbDatePersonalise
        '
        Me.rbDatePersonalise.AutoSize = True
        Me.rbDatePersonalise.Location = New System.Drawing.Point(0, 32)
        Me.rbDatePersonalise.Name = "rbDatePersonalise"
        Me.rbDatePersonalise.Size = New System.Drawing.Size(14, 13)
        Me.rbDatePersonalise.TabIndex = 1
        Me.rbDatePersonalise.UseVisualStyleBackColor = True
        '
        'tcMenu
        '
        Me.tcMenu.Controls.Add(Me.tpCommandes)
        Me.tcMenu.Controls.Add(Me.tpConfiguration)
        Me.tcMenu.Location = New System.Drawing.Point(12, 43)
        Me.tcMenu.Name = "tcMenu"
        Me.tcMenu.SelectedIndex = 0
        Me.tcMenu.Size = New System.Drawing.Size(561, 585)
        Me.tcMenu.TabIndex = 1
        '
        'ttInfoBulle
        '
        Me.ttInfoBulle.AutoPopDelay = 10000
        Me.ttInfoBulle.InitialDelay = 500
        Me.ttInfoBulle.ReshowDelay = 100
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'pbLogo
        '
        Me.pbLogo.Location = New System.Drawing.Point(187, 28)
        Me.pbLogo.Name = "pbLogo"
        Me.pbLogo.Size = New System.Drawing.Size(289, 32)
        Me.pbLogo.TabIndex = 5
        Me.pbLogo.TabStop = False
        Me.pbLogo.Visible = False
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 636)
        Me.Controls.Add(Me.pbLogo)
        Me.Controls.Add(Me.tcMenu)
        Me.Controls.Add(Me.msMenu)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.msMenu
        Me.MaximizeBox = False
        Me.Name = "FormMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.msMenu.ResumeLayout(False)
        Me.msMenu.PerformLayout()
        Me.tpConfiguration.ResumeLayout(False)
        Me.gbConfigurationIP.ResumeLayout(False)
        Me.gbConfigurationIP.PerformLayout()
        CType(Me.numConfigurationPortDistant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfigurationPortLocal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbConfiguration.ResumeLayout(False)
        Me.gbConfiguration.PerformLayout()
        CType(Me.numConfigurationTonaliteBoucle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numConfigurationTopSynchronisationIntervalle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpCommandes.ResumeLayout(False)
        Me.gbCommandesDecodeur.ResumeLayout(False)
        Me.gbCommandesDecodeur.PerformLayout()
        CType(Me.numNiveauSTA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numNiveauBOX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbConnexion.ResumeLayout(False)
        Me.gbConnexion.PerformLayout()
        CType(Me.numPortLocal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPortDestination, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDecodeurDistant.ResumeLayout(False)
        Me.gbDecodeurDistant.PerformLayout()
        Me.gbDecodeurDistantRFID.ResumeLayout(False)
        Me.gbDecodeurDistantRFID.PerformLayout()
        CType(Me.numCanalRFID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDateHeureDecodeur.ResumeLayout(False)
        Me.pHeureDecodeur.ResumeLayout(False)
        Me.pHeureDecodeur.PerformLayout()
        Me.pDateDecodeur.ResumeLayout(False)
        Me.pDateDecodeur.PerformLayout()
        Me.tcMenu.ResumeLayout(False)
        CType(Me.pbLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
