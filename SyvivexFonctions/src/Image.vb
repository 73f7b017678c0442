Imports System.Drawing.Drawing2D

Public Class Image

    ''' <summary>
    ''' Draws the picture into a new bitmap of the given size. With GarderProportions the picture
    ''' keeps its width to height ratio and the bitmap takes the size that fits inside Taille.
    ''' </summary>
    Public Shared Function Redimensionner(ByVal Source As Bitmap, ByVal Taille As Size, ByVal GarderProportions As Boolean, ByVal Interpolation As InterpolationMode) As Bitmap
        If GarderProportions Then
            Dim Ratio As Double = Math.Min(Taille.Width / Source.Width, Taille.Height / Source.Height)
            Taille = New Size(Math.Max(1, CInt(Source.Width * Ratio)), Math.Max(1, CInt(Source.Height * Ratio)))
        End If
        Dim Resultat As New Bitmap(Taille.Width, Taille.Height)
        Using Graphique As Graphics = Graphics.FromImage(Resultat)
            Graphique.InterpolationMode = Interpolation
            Graphique.DrawImage(Source, 0, 0, Taille.Width, Taille.Height)
        End Using
        Return Resultat
    End Function

End Class
