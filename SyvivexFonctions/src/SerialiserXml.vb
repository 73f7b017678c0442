Imports System.IO
Imports System.Xml.Serialization

Public Class SerialiserXml

    ''' <summary>
    ''' Reads an object of the given type from an XML file. A missing or broken file gives Nothing.
    ''' </summary>
    Public Shared Function Lire(ByVal NomFichier As String, ByVal Type As Type) As Object
        If Not File.Exists(NomFichier) Then Return Nothing
        Try
            Using Flux As New FileStream(NomFichier, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
                Return New XmlSerializer(Type).Deserialize(Flux)
            End Using
        Catch ex As Exception
            TraceApp.Ecrire(ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes the object's public fields and properties to an XML file, replacing it.
    ''' </summary>
    Public Shared Sub Ecrire(ByVal NomFichier As String, ByVal Objet As Object)
        Using Flux As New FileStream(NomFichier, FileMode.Create, FileAccess.Write)
            Dim Serialiseur As New XmlSerializer(Objet.GetType())
            Serialiseur.Serialize(Flux, Objet)
        End Using
    End Sub

End Class
