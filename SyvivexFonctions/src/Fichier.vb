Imports System.IO

Public Class Fichier

    ''' <summary>
    ''' The user's data folder of the running program, ApplicationData\Company\Product, created if
    ''' it is missing.
    ''' </summary>
    Public Shared Function ObtenirRepertoireData() As String
        Dim Repertoire As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName, Application.ProductName)
        Directory.CreateDirectory(Repertoire)
        Return Repertoire
    End Function

End Class
