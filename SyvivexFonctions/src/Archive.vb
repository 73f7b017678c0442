' Compresses and decompresses data with GZip, either from file to file through a buffer of fixed
' size or as whole byte arrays held in memory. Each method opens its streams inside Try, passes
' any exception to TraceApp.Ecrire and reports failure as False or Nothing. In Finally, the GZip
' stream is closed before the stream beneath it. The two byte-array methods work as a pair:
' Decompresser sizes its output from the length that the gzip trailer written by Compresser
' records.
Imports System.IO
Imports System.IO.Compression

Public Class Archive

    Public Shared Function Compresser(ByVal FichierSource As String, ByVal FichierDestination As String, Optional ByVal TailleBuffer As Integer = 4096) As Boolean
        Dim FichierLu As FileStream = Nothing, FichierGzip As FileStream = Nothing
        ' TailleBuffer is the chunk size, and Donnees holds exactly TailleBuffer bytes. With 0,
        ' the first Read returns 0 and the loop stops at once, so the destination receives a gzip
        ' stream with no content.
        Dim CompressionGZip As GZipStream = Nothing, Donnees(TailleBuffer - 1) As Byte, Nb As Integer
        Try
            FichierLu = New FileStream(FichierSource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            FichierGzip = New FileStream(FichierDestination, FileMode.Create, FileAccess.Write, FileShare.ReadWrite)
            CompressionGZip = New GZipStream(FichierGzip, CompressionMode.Compress)
            Do
                Nb = FichierLu.Read(Donnees, 0, Donnees.Length)
                If Nb <> 0 Then
                    CompressionGZip.Write(Donnees, 0, Nb)
                End If
            Loop While Nb <> 0
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            Return False
        Finally
            ' Closing the GZip stream first writes its last block and trailer into FichierGzip.
            ' GZipStream.Close also closes FichierGzip, so the later Close on it has nothing left
            ' to do.
            If CompressionGZip IsNot Nothing Then CompressionGZip.Close()
            If FichierLu IsNot Nothing Then FichierLu.Close()
            If FichierGzip IsNot Nothing Then FichierGzip.Close()
        End Try
        Return True
    End Function

    Public Shared Function Compresser(ByVal Octets() As Byte) As Byte()
        Dim Memoire As MemoryStream = Nothing, CompressionGZip As GZipStream = Nothing
        Try
            Memoire = New MemoryStream
            CompressionGZip = New GZipStream(Memoire, CompressionMode.Compress)
            CompressionGZip.Write(Octets, 0, Octets.Length)
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            Return Nothing
        Finally
            If CompressionGZip IsNot Nothing Then CompressionGZip.Close()
            If Memoire IsNot Nothing Then Memoire.Close()
        End Try
        ' ToArray still returns the content after Close. The content is only complete here because
        ' the GZip stream was closed in Finally, which flushed its trailer into Memoire.
        Return Memoire.ToArray
    End Function

    Public Shared Function Decompresser(ByVal FichierSource As String, ByVal FichierDestination As String, Optional ByVal TailleBuffer As Integer = 4096) As Boolean
        Dim FichierGzip As FileStream = Nothing, FichierEcrit As FileStream = Nothing
        Dim CompressionGZip As GZipStream = Nothing, Donnees(TailleBuffer - 1) As Byte, Nb As Integer
        Try
            FichierGzip = New FileStream(FichierSource, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            CompressionGZip = New GZipStream(FichierGzip, CompressionMode.Decompress)
            FichierEcrit = New FileStream(FichierDestination, FileMode.Create, FileAccess.ReadWrite, FileShare.ReadWrite)
            Do
                Nb = CompressionGZip.Read(Donnees, 0, Donnees.Length)
                If Nb <> 0 Then FichierEcrit.Write(Donnees, 0, Nb)
            Loop While Nb <> 0
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            Return False
        Finally
            If CompressionGZip IsNot Nothing Then CompressionGZip.Close()
            If FichierGzip IsNot Nothing Then FichierGzip.Close()
            If FichierEcrit IsNot Nothing Then FichierEcrit.Close()
        End Try
        Return True
    End Function

    Public Shared Function Decompresser(ByVal OctetsGzip() As Byte) As Byte()
        Dim Memoire As MemoryStream = Nothing, CompressionGZip As GZipStream = Nothing, Octets() As Byte = Nothing, Taille(3) As Byte, Lus As Integer = 0, Nb As Integer
        Try
            Memoire = New MemoryStream(OctetsGzip)
            CompressionGZip = New GZipStream(Memoire, CompressionMode.Decompress)
            ' The last 4 bytes of a gzip stream hold the uncompressed length, little-endian. For
            ' example, 10 00 00 00 sizes Octets to 16 bytes. Input shorter than 4 bytes makes
            ' Position negative, which throws and yields Nothing.
            Memoire.Position = Memoire.Length - 4
            Memoire.Read(Taille, 0, 4)
            ' A trailer of 00 00 00 00 gives ReDim Octets(-1), an empty array. The loop then reads
            ' 0 bytes and the method returns that empty array.
            ReDim Octets(BitConverter.ToInt32(Taille, 0) - 1)
            ' GZipStream reads from Memoire's current position, so the seek to the trailer must be
            ' undone before the first Read.
            Memoire.Position = 0
            ' A read may give less than asked, so it goes on until the whole length or the end.
            Do
                Nb = CompressionGZip.Read(Octets, Lus, Octets.Length - Lus)
                Lus += Nb
            Loop While Nb <> 0 AndAlso Lus < Octets.Length
        Catch ex As Exception
            Call TraceApp.Ecrire(ex)
            Return Nothing
        Finally
            If CompressionGZip IsNot Nothing Then CompressionGZip.Close()
            If Memoire IsNot Nothing Then Memoire.Close()
        End Try
        Return Octets
    End Function

End Class
