Imports System.IO

''' <summary>
''' Trace of the application's errors, a text file in the data folder.
''' </summary>
Public Class TraceApp
    Private Const NOM_FICHIER As String = "Trace.txt"
    Private Shared ReadOnly _Verrou As New Object

    ''' <summary>
    ''' Appends the date and the whole exception to the trace. A trace that can't be written is
    ''' left as it is, since there is nowhere else to report it.
    ''' </summary>
    Public Shared Sub Ecrire(ByVal ex As Exception)
        Try
            SyncLock _Verrou
                File.AppendAllText(Path.Combine(Fichier.ObtenirRepertoireData(), NOM_FICHIER), Date.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & ex.ToString() & Environment.NewLine)
            End SyncLock
        Catch
        End Try
    End Sub

End Class
