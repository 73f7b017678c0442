' Holds the application settings and stores them in Settings.xml in the data directory returned by
' ObtenirRepertoireData. The constructor fills every field with a default, and Lire falls back to
' those defaults when the reader returns Nothing. Ecrire saves an instance to the same path that
' Lire reads.
Imports System.IO

<Serializable()>
Public Class Parametres
    Private Const FICHIER As String = "Settings.xml"

    Public UtiliserPortCom As Boolean
    Public PortSerie As String
    Public AddresseIP As String
    Public PortDestination As Integer
    Public PortLocal As Integer
    ''' <summary>
    ''' Holds the numeric value of an EnumProtocole member.
    ''' </summary>
    Public Protocole As Integer
    Public Langue As String
    Public Params As String
    Public Options As Integer

    Public Sub New()
        Me.UtiliserPortCom = True
        Me.PortSerie = "COM1"
        Me.AddresseIP = "192.168.0.10"
        Me.PortDestination = 2008
        Me.PortLocal = 2008
        Me.Protocole = Syvivex.Chronometre.Systeme.EnumProtocole.SyvivexUsbV2012
        Dim Langues() As String = Syvivex.Fonctions.Langue.ObtenirLangues()
        ' Uses the two-letter code of the installed UI culture when it is in the list of available
        ' languages; otherwise, for example with "xx", it falls back to "en".
        Me.Langue = System.Globalization.CultureInfo.InstalledUICulture.TwoLetterISOLanguageName
        If (Array.IndexOf(Langues, Me.Langue) = -1) Then
            Me.Langue = "en"
        End If
        Me.Params = ""
        Me.Options = 0
    End Sub


    Public Shared Function Lire() As Parametres
        Dim Parametres As Parametres
        Parametres = CType(Syvivex.Fonctions.SerialiserXml.Lire(Path.Combine(Syvivex.Fonctions.Fichier.ObtenirRepertoireData(), FICHIER), GetType(Parametres)), Parametres)
        ' A Nothing result from the reader is replaced by a new default instance, so callers never
        ' receive Nothing.
        If (Parametres Is Nothing) Then
            Parametres = New Parametres()
        End If
        Return Parametres
    End Function

    Public Shared Sub Ecrire(ByVal Parametres As Parametres)
        ' Uses the same combined path as Lire, so a saved instance is the one read back next time.
        Syvivex.Fonctions.SerialiserXml.Ecrire(Path.Combine(Syvivex.Fonctions.Fichier.ObtenirRepertoireData(), FICHIER), Parametres)
    End Sub

End Class
