' Declares delegate types nested in the form, each matching the (sender, event args) shape of a
' handler for configuration, connection, data, state, passage, HTTP transfer and Ethernet module
' search, read and write events.
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This delegate, and the connection and state delegates, take plain EventArgs, so their
    ''' handlers get no payload beyond the sender.
    ''' </summary>
    Public Delegate Sub DelegateConfigurationRecue(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateConnexionChange(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateDonneesRecues(Sender As Object, e As Syvivex.Chronometre.EventArgsDonneesRecues)
    ''' <summary>
    ''' The write-finished and read-finished delegates share one event-args type, so a single
    ''' handler method fits either.
    ''' </summary>
    Public Delegate Sub DelegateEcrireConfigurationModuleEthernetTerminee(Sender As Object, e As Syvivex.Chronometre.EventArgsConfigurationModuleEthernet)
    Public Delegate Sub DelegateEtatRecu(Sender As Object, e As EventArgs)
    Public Delegate Sub DelegateHttpTransfertTermine(sender As Object, e As Syvivex.Fonctions.HTTP.ResultatEventArgs)
    Public Delegate Sub DelegateLireConfigurationModuleEthernetTerminee(Sender As Object, e As Syvivex.Chronometre.EventArgsConfigurationModuleEthernet)
    Public Delegate Sub DelegatePassageRecu(Sender As Object, e As Syvivex.Chronometre.EventArgsPassage)
    Public Delegate Sub DelegateRechercheModuleEthernetTerminee(Sender As Object, e As Syvivex.Chronometre.EventArgsRechercheModuleEthernet)
End Class
