''' <summary>
''' A group box that draws its own frame, its Image (24x24 at the top left) and, beside it, its Text
''' in TextColor and TextFont. Click is raised on a click in the group's empty area.
''' </summary>
Public Class GroupBox
    Inherits System.Windows.Forms.GroupBox

    Private _Image As Image
    Private _TextColor As Color = Color.Black
    Private _TextFont As Font = Control.DefaultFont
    Private _UtiliserGDI As Boolean = True

    Public Sub New()
        ' Every click raises Click, a quick second one too: no double click takes it.
        SetStyle(ControlStyles.StandardDoubleClick, False)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        ' Mono still counts a quick second click as a double one, which raises no Click.
        If e.Clicks > 1 Then OnClick(e)
    End Sub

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

    Public Property Image As Image
        Get
            Return _Image
        End Get
        Set(value As Image)
            _Image = value
            Invalidate()
        End Set
    End Property

    Public Property TextColor As Color
        Get
            Return _TextColor
        End Get
        Set(value As Color)
            _TextColor = value
            Invalidate()
        End Set
    End Property

    Public Property TextFont As Font
        Get
            Return _TextFont
        End Get
        Set(value As Font)
            _TextFont = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' True: the text is drawn with TextRenderer (GDI); False: with Graphics.DrawString (GDI+).
    ''' </summary>
    Public Property UtiliserGDI As Boolean
        Get
            Return _UtiliserGDI
        End Get
        Set(value As Boolean)
            _UtiliserGDI = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Invalidate()
    End Sub

    ''' <summary>
    ''' The frame runs through the middle of the 24 pixel high header; the header (image and text)
    ''' is painted over it on the background colour.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim X As Integer = 6
        Dim TailleTexte As Size = TextRenderer.MeasureText(g, Text, TextFont)
        ControlPaint.DrawBorder3D(g, New Rectangle(0, 12, Width, Height - 12), Border3DStyle.Etched)
        Using Fond As New SolidBrush(BackColor)
            g.FillRectangle(Fond, X, 0, If(_Image Is Nothing, 0, 26) + TailleTexte.Width + 2, 24)
        End Using
        If _Image IsNot Nothing Then
            g.DrawImage(_Image, X, 0, 24, 24)
            X += 26
        End If
        If _UtiliserGDI Then
            TextRenderer.DrawText(g, Text, TextFont, New Point(X, 12 - TailleTexte.Height \ 2), TextColor)
        Else
            Using Pinceau As New SolidBrush(TextColor)
                g.DrawString(Text, TextFont, Pinceau, X, 12 - TailleTexte.Height \ 2)
            End Using
        End If
    End Sub
End Class
