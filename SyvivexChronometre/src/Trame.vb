''' <summary>
''' A frame of the decoder's link, the same both ways: "$" Commande [";" Champ]... "*" CRC CR LF, where
''' the CRC is the CRC-16 (polynomial &amp;H1021, initial &amp;HFFFF) of the text between "$" and "*", in
''' four hexadecimal digits. For example "$ET*F547" followed by CR LF asks the decoder's state.
''' </summary>
Public Class Trame
    Public Commande As String
    Public Champs() As String

    ''' <summary>
    ''' The text of a frame, ready to send.
    ''' </summary>
    Public Shared Function Construire(ByVal Commande As String, ByVal ParamArray Champs() As Object) As String
        Dim Corps As String = Commande
        For Each Champ As Object In Champs
            Corps &= ";" & Convert.ToString(Champ, Globalization.CultureInfo.InvariantCulture)
        Next
        Return "$" & Corps & "*" & CRC.CalculerCrc(Corps, &H1021, &HFFFF).ToString("X4") & vbCrLf
    End Function

    ''' <summary>
    ''' Reads one line (without its CR LF). A line that is not a frame, or whose CRC does not match,
    ''' gives Nothing.
    ''' </summary>
    Public Shared Function Lire(ByVal Ligne As String) As Trame
        Dim Etoile As Integer = Ligne.LastIndexOf("*"c)
        If Not Ligne.StartsWith("$") OrElse Etoile = -1 OrElse Ligne.Length <> Etoile + 5 Then Return Nothing
        Dim Corps As String = Ligne.Substring(1, Etoile - 1)
        If CRC.CalculerCrc(Corps, &H1021, &HFFFF).ToString("X4") <> Ligne.Substring(Etoile + 1).ToUpperInvariant() Then Return Nothing
        Dim Parties() As String = Corps.Split(";"c)
        Dim Resultat As New Trame
        Resultat.Commande = Parties(0)
        Resultat.Champs = Parties.Skip(1).ToArray()
        Return Resultat
    End Function

End Class
