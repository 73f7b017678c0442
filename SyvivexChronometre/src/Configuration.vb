''' <summary>
''' The decoder's settings of FormMain's Configuration tab. Its frame fields, in this order: Options,
''' FuseauHoraire, Protocole, TopSynchronisationIntervalle, TopSynchronisationTempsCourse, TypeBoucle,
''' then the five tones.
''' </summary>
Public Class ConfigurationDecodeur

    <Flags()>
    Public Enum EnumOption
        TempsCourseHeureDecodeur = 1
        SynchronisationGPS = 2
        DistantLiaisonSerie = 4
        DistantLiaisonOptique = 8
        ImpressionImprimante = 16
        DetecterNiveauMaximum = 32
        TopSynchronisationIntervalle = 64
        TopSynchronisationTempsCourse = 128
    End Enum

    Public Options As EnumOption
    ''' <summary>
    ''' Offset from GMT in minutes.
    ''' </summary>
    Public FuseauHoraire As Integer
    Public Protocole As Systeme.EnumProtocole
    ''' <summary>
    ''' Minutes between two synchronisation tops.
    ''' </summary>
    Public TopSynchronisationIntervalle As Integer
    ''' <summary>
    ''' Race time of the synchronisation top, in minutes from 00:00.
    ''' </summary>
    Public TopSynchronisationTempsCourse As Integer
    ''' <summary>
    ''' 0 for passive loops, 1 for active loops.
    ''' </summary>
    Public TypeBoucle As Integer
    ''' <summary>
    ''' Tone in Hz of the STA, BOX, MAN, CEL and BXX loops.
    ''' </summary>
    Public TonaliteBoucle(4) As Integer

    Public Function VersChamps() As Object()
        Return New Object() {CInt(Options), FuseauHoraire, CInt(Protocole), TopSynchronisationIntervalle, TopSynchronisationTempsCourse, TypeBoucle}.Concat(TonaliteBoucle.Cast(Of Object)).ToArray()
    End Function

    Public Shared Function Lire(ByVal Champs() As String) As ConfigurationDecodeur
        Dim Configuration As New ConfigurationDecodeur
        With Configuration
            .Options = CType(CInt(Champs(0)), EnumOption)
            .FuseauHoraire = CInt(Champs(1))
            .Protocole = CType(CInt(Champs(2)), Systeme.EnumProtocole)
            .TopSynchronisationIntervalle = CInt(Champs(3))
            .TopSynchronisationTempsCourse = CInt(Champs(4))
            .TypeBoucle = CInt(Champs(5))
            For I As Integer = 0 To 4
                .TonaliteBoucle(I) = CInt(Champs(6 + I))
            Next
        End With
        Return Configuration
    End Function

End Class

''' <summary>
''' The IP settings of the Ethernet module, as they are written to it. IpLocal is the module's
''' address and IpDistante the host it sends to; the ports are named as the computer's connection
''' uses them (its local port and its destination port).
''' </summary>
Public Class ConfigurationIp
    Public IpLocal As String
    Public IpMasque As String
    Public IpPasserelle As String
    Public IpDistante As String
    Public PortLocal As Integer
    Public PortDistant As Integer

    Public Function VersChamps() As Object()
        Return New Object() {IpLocal, IpMasque, IpPasserelle, IpDistante, PortLocal, PortDistant}
    End Function

    Protected Sub LireChamps(ByVal Champs() As String)
        IpLocal = Champs(0)
        IpMasque = Champs(1)
        IpPasserelle = Champs(2)
        IpDistante = Champs(3)
        PortLocal = CInt(Champs(4))
        PortDistant = CInt(Champs(5))
    End Sub
End Class

''' <summary>
''' What an Ethernet module says of itself: its IP settings and its MAC address.
''' </summary>
Public Class ConfigurationModuleEthernet
    Inherits ConfigurationIp
    Public AdresseMAC As String

    Public Overloads Function VersChamps() As Object()
        Return MyBase.VersChamps().Concat({AdresseMAC}).ToArray()
    End Function

    Public Shared Function Lire(ByVal Champs() As String) As ConfigurationModuleEthernet
        Dim Configuration As New ConfigurationModuleEthernet
        Configuration.LireChamps(Champs)
        Configuration.AdresseMAC = Champs(6)
        Return Configuration
    End Function
End Class

''' <summary>
''' The decoder's state, as its last state answer gave it.
''' </summary>
Public Class EtatChronometre
    Public EnMarche As Boolean
    Public NiveauSTA As Integer
    Public NiveauBOX As Integer
    Public BruitSTA As Integer
    Public BruitBOX As Integer
    Public DateHeure As Date

    Public Function VersChamps() As Object()
        Return New Object() {If(EnMarche, 1, 0), NiveauSTA, NiveauBOX, BruitSTA, BruitBOX, DateHeure.ToString(FORMAT_DATE_HEURE, Globalization.CultureInfo.InvariantCulture)}
    End Function

    Public Shared Function Lire(ByVal Champs() As String) As EtatChronometre
        Dim Etat As New EtatChronometre
        Etat.EnMarche = Champs(0) = "1"
        Etat.NiveauSTA = CInt(Champs(1))
        Etat.NiveauBOX = CInt(Champs(2))
        Etat.BruitSTA = CInt(Champs(3))
        Etat.BruitBOX = CInt(Champs(4))
        Etat.DateHeure = Date.ParseExact(Champs(5), FORMAT_DATE_HEURE, Globalization.CultureInfo.InvariantCulture)
        Return Etat
    End Function

    Public Const FORMAT_DATE_HEURE As String = "dd/MM/yyyy HH:mm:ss.fff"
End Class
