Option Strict On
Option Explicit On

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "15.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute()>  _
    Friend Class lang
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("DecoderSettings.lang", GetType(lang).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property Acquitter() As String
            Get
                Return ResourceManager.GetString("Acquitter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property AdresseIP() As String
            Get
                Return ResourceManager.GetString("AdresseIP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Annuler() As String
            Get
                Return ResourceManager.GetString("Annuler", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Antenne() As String
            Get
                Return ResourceManager.GetString("Antenne", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Arreter() As String
            Get
                Return ResourceManager.GetString("Arreter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Boucle() As String
            Get
                Return ResourceManager.GetString("Boucle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BoucleActive() As String
            Get
                Return ResourceManager.GetString("BoucleActive", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BouclePassive() As String
            Get
                Return ResourceManager.GetString("BouclePassive", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Bruit() As String
            Get
                Return ResourceManager.GetString("Bruit", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property BruitDecodeur() As String
            Get
                Return ResourceManager.GetString("BruitDecodeur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Canal() As String
            Get
                Return ResourceManager.GetString("Canal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Commandes() As String
            Get
                Return ResourceManager.GetString("Commandes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Configuration() As String
            Get
                Return ResourceManager.GetString("Configuration", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConfigurationIP() As String
            Get
                Return ResourceManager.GetString("ConfigurationIP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Connecter() As String
            Get
                Return ResourceManager.GetString("Connecter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Connexion() As String
            Get
                Return ResourceManager.GetString("Connexion", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ConnexionEnCours() As String
            Get
                Return ResourceManager.GetString("ConnexionEnCours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DateHeure() As String
            Get
                Return ResourceManager.GetString("DateHeure", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DatePC() As String
            Get
                Return ResourceManager.GetString("DatePC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DecodeurDistant() As String
            Get
                Return ResourceManager.GetString("DecodeurDistant", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DecodeurDistantLiaisonOptique() As String
            Get
                Return ResourceManager.GetString("DecodeurDistantLiaisonOptique", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DecodeurDistantLiaisonSerie() As String
            Get
                Return ResourceManager.GetString("DecodeurDistantLiaisonSerie", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DecodeursDetectes() As String
            Get
                Return ResourceManager.GetString("DecodeursDetectes", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Deconnecter() As String
            Get
                Return ResourceManager.GetString("Deconnecter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Demarrer() As String
            Get
                Return ResourceManager.GetString("Demarrer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DetecterTranspondeurNiveauMaximum() As String
            Get
                Return ResourceManager.GetString("DetecterTranspondeurNiveauMaximum", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DistantSyvivex() As String
            Get
                Return ResourceManager.GetString("DistantSyvivex", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DistantCP540WP26() As String
            Get
                Return ResourceManager.GetString("DistantCP540WP26", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property DistantCP540WP27() As String
            Get
                Return ResourceManager.GetString("DistantCP540WP27", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Ecrire() As String
            Get
                Return ResourceManager.GetString("Ecrire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Effacer() As String
            Get
                Return ResourceManager.GetString("Effacer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Envoi() As String
            Get
                Return ResourceManager.GetString("Envoi", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Envoyer() As String
            Get
                Return ResourceManager.GetString("Envoyer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Erreur() As String
            Get
                Return ResourceManager.GetString("Erreur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Etat() As String
            Get
                Return ResourceManager.GetString("Etat", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property EtatAuto() As String
            Get
                Return ResourceManager.GetString("EtatAuto", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Fermer() As String
            Get
                Return ResourceManager.GetString("Fermer", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FichierDecodeur() As String
            Get
                Return ResourceManager.GetString("FichierDecodeur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FichiersBinaire() As String
            Get
                Return ResourceManager.GetString("FichiersBinaire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property FuseauHoraire() As String
            Get
                Return ResourceManager.GetString("FuseauHoraire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HeurePC() As String
            Get
                Return ResourceManager.GetString("HeurePC", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property HoteDistant() As String
            Get
                Return ResourceManager.GetString("HoteDistant", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ImpressionImprimanteSerie() As String
            Get
                Return ResourceManager.GetString("ImpressionImprimanteSerie", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Information() As String
            Get
                Return ResourceManager.GetString("Information", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Langue() As String
            Get
                Return ResourceManager.GetString("Langue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Lire() As String
            Get
                Return ResourceManager.GetString("Lire", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Masque() As String
            Get
                Return ResourceManager.GetString("Masque", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MiseJourDecodeur() As String
            Get
                Return ResourceManager.GetString("MiseJourDecodeur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgAdresseReseauDifferente() As String
            Get
                Return ResourceManager.GetString("MsgAdresseReseauDifferente", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgAdresseReseauDifferente2() As String
            Get
                Return ResourceManager.GetString("MsgAdresseReseauDifferente2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgAide() As String
            Get
                Return ResourceManager.GetString("MsgAide", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgAide2() As String
            Get
                Return ResourceManager.GetString("MsgAide2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgAide3() As String
            Get
                Return ResourceManager.GetString("MsgAide3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgCliquerOK() As String
            Get
                Return ResourceManager.GetString("MsgCliquerOK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationEchec() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationEchec", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationEnCours() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationEnCours", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationEnCours2() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationEnCours2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationIP() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationIP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationPasReponse() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationPasReponse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgConfigurationSucces() As String
            Get
                Return ResourceManager.GetString("MsgConfigurationSucces", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgDecodeurDetecte() As String
            Get
                Return ResourceManager.GetString("MsgDecodeurDetecte", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgErreurSurvenue() As String
            Get
                Return ResourceManager.GetString("MsgErreurSurvenue", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgErreurSurvenue2() As String
            Get
                Return ResourceManager.GetString("MsgErreurSurvenue2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgMiseJourEchec() As String
            Get
                Return ResourceManager.GetString("MsgMiseJourEchec", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgMiseJourSucces() As String
            Get
                Return ResourceManager.GetString("MsgMiseJourSucces", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property MsgTerminerProcedure() As String
            Get
                Return ResourceManager.GetString("MsgTerminerProcedure", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Niveau() As String
            Get
                Return ResourceManager.GetString("Niveau", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property OK() As String
            Get
                Return ResourceManager.GetString("OK", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Options() As String
            Get
                Return ResourceManager.GetString("Options", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Pas10() As String
            Get
                Return ResourceManager.GetString("Pas10", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Passerelle() As String
            Get
                Return ResourceManager.GetString("Passerelle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PortDestination() As String
            Get
                Return ResourceManager.GetString("PortDestination", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PortLocal() As String
            Get
                Return ResourceManager.GetString("PortLocal", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property PortSerie() As String
            Get
                Return ResourceManager.GetString("PortSerie", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Protocole() As String
            Get
                Return ResourceManager.GetString("Protocole", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property Repeter() As String
            Get
                Return ResourceManager.GetString("Repeter", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SelectionnerDecodeur() As String
            Get
                Return ResourceManager.GetString("SelectionnerDecodeur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property SynchronisationGPS() As String
            Get
                Return ResourceManager.GetString("SynchronisationGPS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TempsCourseHeureDecodeur() As String
            Get
                Return ResourceManager.GetString("TempsCourseHeureDecodeur", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TonaliteBoucles() As String
            Get
                Return ResourceManager.GetString("TonaliteBoucles", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TopSynchronisationIntervalle() As String
            Get
                Return ResourceManager.GetString("TopSynchronisationIntervalle", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TopSynchronisationTempsCourse() As String
            Get
                Return ResourceManager.GetString("TopSynchronisationTempsCourse", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property TypeBoucle() As String
            Get
                Return ResourceManager.GetString("TypeBoucle", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
