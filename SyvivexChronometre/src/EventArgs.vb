Public Class EventArgsDonneesRecues
    Inherits EventArgs
    Public Octets() As Byte

    Public Sub New(ByVal Octets() As Byte)
        Me.Octets = Octets
    End Sub
End Class

''' <summary>
''' A transponder that crossed a loop, as the decoder reports it.
''' </summary>
Public Class EventArgsPassage
    Inherits EventArgs
    Public Numero As Integer
    Public Boucle As String
    Public Transpondeur As Integer
    Public Heure As TimeSpan
End Class

Public Class EventArgsConfigurationModuleEthernet
    Inherits EventArgs
    ''' <summary>
    ''' False when the module did not answer in time; ConfigurationModuleEthernet is then Nothing.
    ''' </summary>
    Public Succes As Boolean
    Public ConfigurationModuleEthernet As ConfigurationModuleEthernet

    Public Sub New(ByVal ConfigurationModuleEthernet As ConfigurationModuleEthernet)
        Me.Succes = ConfigurationModuleEthernet IsNot Nothing
        Me.ConfigurationModuleEthernet = ConfigurationModuleEthernet
    End Sub
End Class

Public Class EventArgsRechercheModuleEthernet
    Inherits EventArgs
    ''' <summary>
    ''' The modules that answered the search, empty when none did.
    ''' </summary>
    Public Modules() As ConfigurationModuleEthernet

    Public Sub New(ByVal Modules() As ConfigurationModuleEthernet)
        Me.Modules = Modules
    End Sub
End Class

Public Class EventArgsMiseAJourProgression
    Inherits EventArgs
    ''' <summary>
    ''' Percent of the firmware's blocks that the decoder acknowledged, 0 to 100.
    ''' </summary>
    Public Progression As Integer

    Public Sub New(ByVal Progression As Integer)
        Me.Progression = Progression
    End Sub
End Class

Public Class EventArgsMiseAJourTerminee
    Inherits EventArgs
    Public Succes As Boolean

    Public Sub New(ByVal Succes As Boolean)
        Me.Succes = Succes
    End Sub
End Class
