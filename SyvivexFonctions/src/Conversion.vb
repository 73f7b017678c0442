' Holds standalone conversions: between ContentAlignment and a pair of horizontal and vertical
' StringAlignment values, from TimeSpan to text, and from mixed text to an integer. It also
' truncates doubles and packs bytes as BCD. The two alignment methods map the same nine
' combinations in opposite directions, so any of those nine values converted one way and back
' comes out unchanged. The methods keep no state and do not call one another.
Imports System.Drawing
Imports System.Windows.Forms

Public Class Conversion

    Public Shared Sub ContentAlignmentToStringAlignment(ByVal Alignement As ContentAlignment, ByRef AlignementHorizontal As StringAlignment, ByRef AlignementVertical As StringAlignment)
        ' Only the nine single ContentAlignment values are handled. Any other value matches no
        ' Case and leaves both ByRef arguments as the caller passed them.
        Select Case Alignement
            Case ContentAlignment.TopLeft
                AlignementHorizontal = StringAlignment.Near
                AlignementVertical = StringAlignment.Near
            Case ContentAlignment.TopCenter
                AlignementHorizontal = StringAlignment.Center
                AlignementVertical = StringAlignment.Near
            Case ContentAlignment.TopRight
                AlignementHorizontal = StringAlignment.Far
                AlignementVertical = StringAlignment.Near
            Case ContentAlignment.MiddleLeft
                AlignementHorizontal = StringAlignment.Near
                AlignementVertical = StringAlignment.Center
            Case ContentAlignment.MiddleCenter
                AlignementHorizontal = StringAlignment.Center
                AlignementVertical = StringAlignment.Center
            Case ContentAlignment.MiddleRight
                AlignementHorizontal = StringAlignment.Far
                AlignementVertical = StringAlignment.Center
            Case ContentAlignment.BottomLeft
                AlignementHorizontal = StringAlignment.Near
                AlignementVertical = StringAlignment.Far
            Case ContentAlignment.BottomCenter
                AlignementHorizontal = StringAlignment.Center
                AlignementVertical = StringAlignment.Far
            Case ContentAlignment.BottomRight
                AlignementHorizontal = StringAlignment.Far
                AlignementVertical = StringAlignment.Far
        End Select
    End Sub

    Public Shared Function StringAlignmentToContentAlignment(ByVal AlignementHorizontal As StringAlignment, ByVal AlignementVertical As StringAlignment) As ContentAlignment
        ' A vertical value other than Near or Center falls to Bottom, and a horizontal value other
        ' than Near or Center falls to Right.
        If AlignementVertical = StringAlignment.Near Then
            If AlignementHorizontal = StringAlignment.Near Then
                Return ContentAlignment.TopLeft
            ElseIf AlignementHorizontal = StringAlignment.Center Then
                Return ContentAlignment.TopCenter
            Else
                Return ContentAlignment.TopRight
            End If
        ElseIf AlignementVertical = StringAlignment.Center Then
            If AlignementHorizontal = StringAlignment.Near Then
                Return ContentAlignment.MiddleLeft
            ElseIf AlignementHorizontal = StringAlignment.Center Then
                Return ContentAlignment.MiddleCenter
            Else
                Return ContentAlignment.MiddleRight
            End If
        Else
            If AlignementHorizontal = StringAlignment.Near Then
                Return ContentAlignment.BottomLeft
            ElseIf AlignementHorizontal = StringAlignment.Center Then
                Return ContentAlignment.BottomCenter
            Else
                Return ContentAlignment.BottomRight
            End If
        End If
    End Function

    Public Shared Function TimeSpanToString(ByVal Temps As TimeSpan, Optional ByVal Format As String = "hh\:mm\:ss\.fff") As String
        ' Format must match one of these strings exactly, backslashes included, since the
        ' backslashes escape the literal separators in custom TimeSpan formats. Anything else
        ' falls to Case Else.
        Select Case Format
            Case "d\.hh\:mm\:ss\.fff"
                Return Temps.ToString("d\.hh\:mm\:ss\.fff")
            Case "d\.hh\:mm\:ss"
                Return Temps.ToString("d\.hh\:mm\:ss")
            Case "d\.hh\:mm"
                Return Temps.ToString("d\.hh\:mm")
            Case "d\.hh"
                Return Temps.ToString("d\.hh")
            Case "hh\:mm\:ss\.fff"
                ' The shorter formats widen when a larger unit is not zero. For example, 1 day 2 h
                ' 3 min 4.5 s with "hh\:mm\:ss" gives "1.02:03:04" rather than dropping the day.
                If Temps.Days = 0 Then
                    Return Temps.ToString("hh\:mm\:ss\.fff")
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss\.fff")
                End If
            Case "hh\:mm\:ss"
                If Temps.Days = 0 Then
                    Return Temps.ToString("hh\:mm\:ss")
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss")
                End If
            Case "hh\:mm"
                If Temps.Days = 0 Then
                    Return Temps.ToString("hh\:mm")
                Else
                    Return Temps.ToString("d\.hh\:mm")
                End If
            Case "hh"
                If Temps.Days = 0 Then
                    Return Temps.ToString("hh")
                Else
                    Return Temps.ToString("d\.hh")
                End If
            Case "mm\:ss\.fff"
                If Temps.Days = 0 Then
                    If Temps.Hours = 0 Then
                        Return Temps.ToString("mm\:ss\.fff")
                    Else
                        Return Temps.ToString("hh\:mm\:ss\.fff")
                    End If
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss\.fff")
                End If
            Case "mm\:ss"
                If Temps.Days = 0 Then
                    If Temps.Hours = 0 Then
                        Return Temps.ToString("mm\:ss")
                    Else
                        Return Temps.ToString("hh\:mm\:ss")
                    End If
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss")
                End If
            Case "mm"
                If Temps.Days = 0 Then
                    If Temps.Hours = 0 Then
                        Return Temps.ToString("mm")
                    Else
                        Return Temps.ToString("hh\:mm")
                    End If
                Else
                    Return Temps.ToString("d\.hh\:mm")
                End If
            Case "ss\.fff"
                ' The checks go from days downward, so 90.25 s with "ss\.fff" has Minutes = 1 and
                ' gives "01:30.250". Custom formats print no sign, so a negative span shows as
                ' positive.
                If Temps.Days = 0 Then
                    If Temps.Hours = 0 Then
                        If Temps.Minutes = 0 Then
                            Return Temps.ToString("ss\.fff")
                        Else
                            Return Temps.ToString("mm\:ss\.fff")
                        End If
                    Else
                        Return Temps.ToString("hh\:mm\:ss\.fff")
                    End If
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss\.fff")
                End If
            Case "ss"
                If Temps.Days = 0 Then
                    If Temps.Hours = 0 Then
                        If Temps.Minutes = 0 Then
                            Return Temps.ToString("ss")
                        Else
                            Return Temps.ToString("mm\:ss")
                        End If
                    Else
                        Return Temps.ToString("hh\:mm\:ss")
                    End If
                Else
                    Return Temps.ToString("d\.hh\:mm\:ss")
                End If
            Case Else
                ' Uses the default TimeSpan format, so 90.25 s gives "00:01:30.2500000".
                Return Temps.ToString()
        End Select
    End Function

    ''' <summary>Détecter un nombre
    ''' </summary>
    Public Shared Function StringToInteger(ByVal Texte As String) As Integer
        Dim y As Integer, Valeur As Integer
        ' The whole text is tried first; otherwise the first run of consecutive digits is parsed.
        ' "abc-123xyz" gives 123 because '-' is not a digit, and "12a34" gives 12. Text with no
        ' digit, or with a run too large for Integer, returns 0 because a failed TryParse sets
        ' Valeur to 0. Texte must not be Nothing, since the scan reads its Length.
        If Integer.TryParse(Texte, Valeur) = False Then
            Dim Position1 As Integer = -1, Position2 As Integer
            For y = 0 To Texte.Length - 1
                If Texte(y) >= "0"c AndAlso Texte(y) <= "9"c Then
                    If Position1 = -1 Then Position1 = y
                    Position2 = y
                ElseIf Position1 <> -1 Then
                    Exit For
                End If
            Next y
            If Position1 <> -1 Then Integer.TryParse(Texte.Substring(Position1, Position2 - Position1 + 1), Valeur)
        End If
        Return Valeur
    End Function

    ''' <summary>Tronquer le nombre pour ne garder que le nombre de décimales voulu sans arrondir
    ''' </summary>
    Public Shared Function Tronquer(ByVal Valeur As Double, ByVal Decimale As Integer) As Double
        Dim Coeff As Double
        Coeff = Math.Pow(10, Decimale)
        ' Math.Truncate drops the fraction toward zero. Tronquer(2.789, 2) computes 278.9, keeps
        ' 278 and returns 2.78, and Tronquer(-2.789, 2) gives -2.78.
        Return Math.Truncate(Valeur * Coeff) / Coeff
    End Function

    Public Shared Function BCDVersEntier(ByVal Octet As Byte) As Byte
        ' The high nibble is the tens digit and the low nibble the units, so 0x45 gives 45.
        ' Nibbles above 9 are not checked, so 0xFF gives 15 * 10 + 15 = 165.
        Return CByte(((Octet And &HF0) >> 4) * 10 + (Octet And &HF))
    End Function

    Public Shared Function EntierVersBCD(ByVal Octet As Byte) As Byte
        ' This is the inverse of BCDVersEntier for 0 to 99: 45 gives 4 << 4 Or 5 = 0x45.
        Return (Octet \ 10) << 4 Or (Octet Mod 10)
    End Function

End Class
