Imports System.Drawing.Drawing2D

''' <summary>
''' A label that can paint a gradient background, and that draws its Image at the top left with
''' its (multi-line) Text beside it.
''' </summary>
Public Class Label
    Inherits System.Windows.Forms.Label

    ''' <summary>
    ''' True: the background is a linear gradient from Couleur1 to Couleur2 in the Degrade direction.
    ''' </summary>
    Public Property AppliquerDegrade As Boolean
    Public Property Couleur1 As Color = Color.Gainsboro
    Public Property Couleur2 As Color = Color.Silver
    Public Property Degrade As LinearGradientMode = LinearGradientMode.Vertical

    ''' <summary>
    ''' Control's DoubleBuffered, made public so that the designer can set it.
    ''' </summary>
    Public Shadows Property DoubleBuffered As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    ''' <summary>
    ''' True: the text is drawn with GDI (TextRenderer); False: with GDI+.
    ''' </summary>
    Public Property UtiliserGDI As Boolean
        Get
            Return Not UseCompatibleTextRendering
        End Get
        Set(value As Boolean)
            UseCompatibleTextRendering = Not value
        End Set
    End Property

    Protected Overrides Sub OnPaintBackground(e As PaintEventArgs)
        If AppliquerDegrade AndAlso Width > 0 AndAlso Height > 0 Then
            Using Pinceau As New LinearGradientBrush(ClientRectangle, Couleur1, Couleur2, Degrade)
                e.Graphics.FillRectangle(Pinceau, ClientRectangle)
            End Using
        Else
            MyBase.OnPaintBackground(e)
        End If
    End Sub

    ''' <summary>
    ''' Without an image the base label draws; with one, the image sits at the top left (whatever
    ''' ImageAlign says) and the text wraps in the rest of the label, so that they never overlap.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        If Image Is Nothing Then
            MyBase.OnPaint(e)
            Return
        End If
        Dim Zone As New Rectangle(Image.Width + 6, 0, Width - Image.Width - 6, Height)
        e.Graphics.DrawImage(Image, 0, 0, Image.Width, Image.Height)
        If UtiliserGDI Then
            TextRenderer.DrawText(e.Graphics, Text, Font, Zone, ForeColor, TextFormatFlags.WordBreak)
        Else
            Using Pinceau As New SolidBrush(ForeColor)
                e.Graphics.DrawString(Text, Font, Pinceau, Zone)
            End Using
        End If
    End Sub
End Class
