Imports System.Drawing
Imports System.Windows.Forms

Public Class Ecran

    ''' <summary>Permet de restreindre l'intérieur d'un formulaire dans une zone géographique en particulier
    ''' </summary>
    Public Shared Sub FormVisible(ByVal Ecran As Screen, ByVal frm As Form, Optional ByVal Centrer As Boolean = False)
        ' Clamps the left and top edges first, then shrinks the width and height against the new
        ' origin. For a working area at 0 that is 1920 wide, X = -50 and Width = 2000 become X = 0
        ' and Width = 1920. A form wholly past the right or bottom edge is first brought in whole
        ' against that edge. Centring uses the size after shrinking.
        Dim Position As Rectangle = frm.Bounds
        If Position.X >= Ecran.WorkingArea.Right Then Position.X = Ecran.WorkingArea.Right - Position.Width
        If Position.Y >= Ecran.WorkingArea.Bottom Then Position.Y = Ecran.WorkingArea.Bottom - Position.Height
        If Position.X < Ecran.WorkingArea.X Then Position.X = Ecran.WorkingArea.X
        If Position.Y < Ecran.WorkingArea.Y Then Position.Y = Ecran.WorkingArea.Y
        If Position.Right > Ecran.WorkingArea.Right Then Position.Width = Ecran.WorkingArea.Right - Position.X
        If Position.Bottom > Ecran.WorkingArea.Bottom Then Position.Height = Ecran.WorkingArea.Bottom - Position.Y
        If Centrer = True Then
            Position.X = Ecran.WorkingArea.X + (Ecran.WorkingArea.Width - Position.Width) \ 2 'Centrer sur l'écran en x
            Position.Y = Ecran.WorkingArea.Y + (Ecran.WorkingArea.Height - Position.Height) \ 2 'Centrer sur l'écran en y
        End If
        frm.Bounds = Position
    End Sub

    ''' <summary>
    ''' Moves the form back inside without resizing it. Right and bottom are checked last, so a form
    ''' larger than the area ends with its right and bottom edges aligned and its left or top edge
    ''' outside. Bounds is set only when something moved.
    ''' </summary>
    Public Shared Sub FormInterieurEcran(ByVal Ecran As Screen, ByVal frm As Form)
        Dim Position As Rectangle, Modif As Boolean
        'Récupération du cadre du formulaire
        Position = frm.Bounds
        Modif = False
        If Position.X < Ecran.WorkingArea.X Then
            Position.X = Ecran.WorkingArea.X
            Modif = True
        End If
        If Position.Y < Ecran.WorkingArea.Y Then
            Position.Y = Ecran.WorkingArea.Y
            Modif = True
        End If
        If Position.Right > Ecran.WorkingArea.Right Then
            Position.X = Position.X - (Position.Right - Ecran.WorkingArea.Right)
            Modif = True
        End If
        If Position.Bottom > Ecran.WorkingArea.Bottom Then
            Position.Y = Position.Y - (Position.Bottom - Ecran.WorkingArea.Bottom)
            Modif = True
        End If
        If Modif = True Then frm.Bounds = Position
    End Sub

    ''' <summary>
    ''' Takes the union of the working areas of the listed screen indices. Indices at or above the
    ''' screen count are skipped, and Rectangle.Empty means none matched. The overhang of a
    ''' maximized window is then added: with a 16 × 16 difference, the width grows 8 px on each side
    ''' and the height 8 px at the bottom.
    ''' </summary>
    Public Shared Function ObtenirTailleMaximaleForm(ByVal Ecrans() As Integer) As Rectangle
        Dim x As Integer, Maximum As Size, Resultat As Rectangle = Rectangle.Empty
        For x = 0 To Ecrans.Length - 1
            If Ecrans(x) < Screen.AllScreens.Length Then
                If Resultat = Rectangle.Empty Then
                    Resultat = Screen.AllScreens(Ecrans(x)).WorkingArea
                Else
                    Resultat = Rectangle.Union(Resultat, Screen.AllScreens(Ecrans(x)).WorkingArea)
                End If
            End If
        Next x
        If Resultat <> Rectangle.Empty Then
            Maximum = Size.Subtract(SystemInformation.PrimaryMonitorMaximizedWindowSize, SystemInformation.WorkingArea.Size)
            Resultat.Inflate(Maximum.Width \ 2, 0)
            Resultat.Height += Maximum.Height \ 2
        End If
        Return Resultat
    End Function

End Class
