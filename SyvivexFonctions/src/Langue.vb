Public Class Langue

    ''' <summary>
    ''' The cultures that the programs are translated into, the neutral French first.
    ''' </summary>
    Public Shared Function ObtenirLangues() As String()
        Return New String() {"fr", "en"}
    End Function

    ''' <summary>
    ''' The names of the languages of ObtenirLangues, in the same order and each in its own
    ''' language.
    ''' </summary>
    Public Shared Function ObtenirNomLangues() As String()
        Return New String() {"Français", "English"}
    End Function

    ''' <summary>
    ''' The resource name of a language's flag: "fr" gives "Langue_fr16x16".
    ''' </summary>
    Public Shared Function ObtenirNomFichierDrapeau(ByVal Langue As String) As String
        Return "Langue_" & Langue & "16x16"
    End Function

End Class
