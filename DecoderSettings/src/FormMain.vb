' Main window of a decoder settings tool. It declares the form's controls and the state objects it
' uses. On construction it builds the controls, runs its own initialisation, then subscribes to
' two process-wide exception events. Errors from worker threads and from the UI message loop then
' reach the same EcrireException routine.
Imports System.ComponentModel
Imports System.Text
Imports Syvivex.Chronometre
Imports Syvivex.Fonctions

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class FormMain
    Inherits System.Windows.Forms.Form

#Region "Propriétés"
    'Objets utilisés
    Private _MesParametres As Parametres
    Private _MonLogo As Bitmap
    Friend WithEvents Chronometre As Systeme
    Private _DerniereConfigurationIp As ConfigurationIp
    Private _DerniereConfigurationModuleEthernet As ConfigurationModuleEthernet

#Region "Gestion étincelle"
    ''' <summary>
    ''' DateClicPrecedent and DateClic keep the previous and latest click times, alongside the
    ''' _NbClics counter in the same region.
    ''' </summary>
    Friend DateClicPrecedent, DateClic As Date
    ''' <summary>
    ''' _TonaliteBoucle starts with five entries, and its last two are zero.
    ''' </summary>
    Private _NbClics As Integer, _TonaliteBoucle() As Integer = {1000, 700, 490, 0, 0}
#End Region

    Friend WithEvents frmPatienter As FormPatienter
    ''' <summary>
    ''' These two flags are plain fields, so they start False until code in the class sets them.
    ''' </summary>
    Private _LireConfigurationChronometre As Boolean
    Private _EcrireConfigurationModuleEthernet As Boolean

    ''' <summary>
    ''' Etat is built by its field initialiser, so it already exists when the constructor body runs.
    ''' Being WithEvents, its events can be wired through Handles clauses.
    ''' </summary>
    Public WithEvents Etat As New HTTP(True)
    ''' <summary>
    ''' _Buffer has no initialiser and stays Nothing until something assigns it.
    ''' </summary>
    Private _Buffer As StringBuilder

    Private components As IContainer
    Friend WithEvents btConfigurationEcrire As Button
    Friend WithEvents btConfigurationLire As Button
    Friend WithEvents chkConfigurationConnexionDistantLiaisonOptique As CheckBox
    Friend WithEvents chkConfigurationConnexionDistantLiaisonSerie As CheckBox
    Friend WithEvents btEffacer As Button
    Friend WithEvents tsmiOptions As ToolStripMenuItem
    Friend WithEvents tsmiLangue As ToolStripMenuItem
    Friend WithEvents btRafraichirPortSerie As Button
    Friend WithEvents pbLogo As PictureBox
    Friend WithEvents cbConfigurationTonaliteBoucle As ComboBox
    Friend WithEvents tpConfiguration As TabPage
    Friend WithEvents tpCommandes As TabPage
    Friend WithEvents tcMenu As TabControl
    Friend WithEvents lblConnecter As Label
    Friend WithEvents tsmiMiseJourDecodeur As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As ToolStripSeparator
    Friend WithEvents cbConfigurationFuseauHoraire As ComboBox
    Friend WithEvents btEnvoyerGps As Button
    Friend WithEvents lblEnvoyerGps As Label
    Friend WithEvents ttInfoBulle As ToolTip
    Friend WithEvents gbConnexion As Syvivex.Controles.GroupBox
    Friend WithEvents gbCommandesDecodeur As Syvivex.Controles.GroupBox
    Friend WithEvents pHeureDecodeur As Panel
    Friend WithEvents pDateDecodeur As Panel
    Friend WithEvents gbConfigurationIP As Syvivex.Controles.GroupBox
    Friend WithEvents gbConfiguration As Syvivex.Controles.GroupBox
    Friend WithEvents gbDateHeureDecodeur As Syvivex.Controles.GroupBox
    Friend WithEvents gbDecodeurDistant As Syvivex.Controles.GroupBox
    Friend WithEvents numPortLocal As NumericUpDown
    Friend WithEvents lblPortLocal As Label
    Friend WithEvents numPortDestination As NumericUpDown
    Friend WithEvents lblPortDestination As Label
    Friend WithEvents chkEtatAuto As CheckBox
    Friend WithEvents btEnvoyerNiveauBoucleDistant2 As Button
    Friend WithEvents btEnvoyerNiveauBoucleDistant1 As Button
    Friend WithEvents gbDecodeurDistantRFID As Syvivex.Controles.GroupBox
    Friend WithEvents lblProtocoleRFID As Label
    Friend WithEvents cbProtocoleRFID As ComboBox
    Friend WithEvents btProtocoleRFID As Button
    Friend WithEvents lblAntenneRFID As Label
    Friend WithEvents cbAntenneRFID As ComboBox
    Friend WithEvents btAntenneRFID As Button
    Friend WithEvents numCanalRFID As NumericUpDown
    Friend WithEvents lblCanalRFID As Label
    Friend WithEvents numConfigurationPortDistant As NumericUpDown
    Friend WithEvents lblConfigurationPortDistant As Label
    Friend WithEvents numConfigurationPortLocal As NumericUpDown
    Friend WithEvents lblConfigurationPortLocal As Label
    Friend WithEvents Timer1 As Timer
    Friend WithEvents btRechercher As Button
#End Region

#Region "Form"

    ''' <summary>
    ''' InitializeComponent runs first so the controls exist before Initialisation is called. The
    ''' handlers are attached only after both calls, so an exception thrown during construction does
    ''' not reach them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Initialisation()

        ' UnhandledException covers exceptions that escape any thread of the application domain,
        ' not just the UI thread.
        AddHandler AppDomain.CurrentDomain.UnhandledException,
            AddressOf Application_UnhandledException
        ' Application.ThreadException receives exceptions raised on the Windows Forms message
        ' loop.
        AddHandler Application.ThreadException,
            AddressOf Application_ThreadException
    End Sub

    ''' <summary>
    ''' ExceptionObject is typed Object, and it is passed on as it stands with the same False flag
    ''' as the UI-thread handler.
    ''' </summary>
    Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        EcrireException(e.ExceptionObject, False)
    End Sub

    ''' <summary>
    ''' Uses the same EcrireException call and flag as the domain-wide handler, so both paths report
    ''' identically.
    ''' </summary>
    Private Sub Application_ThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
        EcrireException(e.Exception, False)
    End Sub

#End Region

End Class
