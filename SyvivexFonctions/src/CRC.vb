' Computes CRCs bit by bit over an inclusive range of bytes, in two forms. CalculerCrc feeds each
' byte in at the top of the register and shifts left, while CalculerCrcInverser feeds it in at the
' bottom and shifts right. The register width of 8, 16, 24 or 32 bits follows the size of
' Polynome. The string overloads turn text into bytes with code page 1252 and call the byte
' overloads. No final XOR is applied, so the result is the register as it stands after the last
' byte.
Imports System.Text

Public Class CRC

    Public Shared Function CalculerCrc(ByVal Chaine As String, ByVal Polynome As UInteger, ByVal Initialisation As UInteger, Optional ByVal IndexDebut As Integer = -1, Optional ByVal IndexFin As Integer = -1) As UInteger
        Return CalculerCrc(Encoding.GetEncoding(1252).GetBytes(Chaine), Polynome, Initialisation, IndexDebut, IndexFin)
    End Function

    ''' <summary>Cette fonction calcule le CRC du chaine donnée en paramètre
    ''' </summary>
    Public Shared Function CalculerCrc(ByVal Octets() As Byte, ByVal Polynome As UInteger, ByVal Initialisation As UInteger, Optional ByVal IndexDebut As Integer = -1, Optional ByVal IndexFin As Integer = -1) As UInteger
        ' A value of -1 for either index means the start or the end of the array. An empty array
        ' with both defaults runs no loop and returns Initialisation masked to the width.
        If IndexDebut = -1 Then IndexDebut = 0
        If IndexFin = -1 Then IndexFin = Octets.Length - 1
        Dim i As Integer, b As Integer, Decalage As Integer, Crc As UInteger, BitTest As UInteger, BitMax As UInteger
        Dim Donnee As UInteger

        If Polynome <= 255 Then
            BitTest = &H80
            BitMax = &HFF
            Decalage = 0
        ElseIf Polynome <= &HFFFF Then
            BitTest = &H8000
            BitMax = &HFFFF
            Decalage = 8
        ElseIf Polynome <= &HFFFFFFL Then 'Jouer avec la zone d'overflow
            BitTest = &H800000
            BitMax = &HFFFFFF
            Decalage = 16
        Else
            BitTest = &H80000000UI
            BitMax = &HFFFFFFFFL
            Decalage = 24
        End If

        'Initialisation du CRC
        Crc = Initialisation And BitMax
        For i = IndexDebut To IndexFin
            Donnee = Octets(i)
            ' Decalage is the width minus 8, which lines the byte up with the top 8 bits of the
            ' register. Example with 8 bits, Polynome 0x07, start 0 and byte 0x01: seven shifts
            ' bring the 1 to 0x80, and the eighth gives 0x100 Xor 0x07, masked to 0x07.
            Crc = Crc Xor (Donnee << Decalage)
            For b = 0 To 7
                If (Crc And BitTest) Then
                    Crc = (Crc << 1) Xor Polynome
                Else
                    Crc = (Crc << 1)
                End If
                Crc = Crc And BitMax
            Next
        Next
        Return Crc And BitMax
    End Function

    Public Shared Function CalculerCrcInverser(ByVal Chaine As String, ByVal Polynome As UInteger, ByVal Initialisation As UInteger, Optional ByVal IndexDebut As Integer = -1, Optional ByVal IndexFin As Integer = -1) As UInteger
        Return CalculerCrcInverser(Encoding.GetEncoding(1252).GetBytes(Chaine), Polynome, Initialisation, IndexDebut, IndexFin)
    End Function

    ''' <summary>Cette fonction calcule le CRC et il est inversé puis retourné
    ''' </summary>
    Public Shared Function CalculerCrcInverser(ByVal Octets() As Byte, ByVal Polynome As UInteger, ByVal Initialisation As UInteger, Optional ByVal IndexDebut As Integer = -1, Optional ByVal IndexFin As Integer = -1) As UInteger
        If IndexDebut = -1 Then IndexDebut = 0
        If IndexFin = -1 Then IndexFin = Octets.Length - 1
        ' Declaration des variables
        Dim octIndex As Integer, bitIndex As Integer, Crc As UInteger, BitMax As UInteger

        If Polynome <= &HFF Then
            BitMax = &HFF
        ElseIf Polynome <= &HFFFF Then
            BitMax = &HFFFF
        ElseIf Polynome <= &HFFFFFFL Then
            BitMax = &HFFFFFFL
        Else
            BitMax = &HFFFFFFFFL
        End If

        ' Initialisation du CRC
        Crc = (Initialisation And BitMax)
        For octIndex = IndexDebut To IndexFin
            ' The byte is XORed into the low bits and bits leave on the right, so Polynome must be
            ' in bit-reversed form. With 0xEDB88320, start 0xFFFFFFFF and the bytes of
            ' "123456789", the result is 0x340BC6D9, the complement of the usual CRC-32 check
            ' value.
            Crc = (Crc Xor Octets(octIndex))
            For bitIndex = 0 To 7
                If Crc And &H1 Then
                    Crc = (Crc >> 1) Xor Polynome
                Else
                    Crc = (Crc >> 1)
                End If
            Next bitIndex
        Next octIndex
        Return Crc And BitMax
    End Function

End Class
