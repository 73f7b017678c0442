Imports System.IO
Imports Syvivex.Fonctions

''' <summary>
''' Syvivex.Fonctions: Archive, CRC, Conversion, Ecran (needs DISPLAY), and the
''' SerialiserXml and TraceApp that the program relies on.
''' </summary>
Public Class FonctionsTests

    <Fact>
    Public Sub Archive_OctetsEtFichier_AllerRetour()
        ' Random bytes hardly compress, so the gzip spans several file buffers too.
        Dim Octets(300000) As Byte
        ' The buffer holds 300001 bytes. Seed 1 keeps the content the same on every run.
        Call New Random(1).NextBytes(Octets)
        Assert.Equal(Octets, Archive.Decompresser(Archive.Compresser(Octets)))

        ' Each run gets its own folder. Finally deletes it with its contents even when an
        ' assertion fails.
        Dim Dossier As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
        Try
            File.WriteAllBytes(Path.Combine(Dossier, "a.bin"), Octets)
            Assert.True(Archive.Compresser(Path.Combine(Dossier, "a.bin"), Path.Combine(Dossier, "a.gz"), 1000))
            ' Output goes to b.bin, a name distinct from the a.bin source, so the byte comparison
            ' cannot read the source by mistake.
            Assert.True(Archive.Decompresser(Path.Combine(Dossier, "a.gz"), Path.Combine(Dossier, "b.bin")))
            Assert.Equal(Octets, File.ReadAllBytes(Path.Combine(Dossier, "b.bin")))

            ' Errors give False: a missing source, a source that is not gzip.
            Assert.False(Archive.Compresser(Path.Combine(Dossier, "absent.bin"), Path.Combine(Dossier, "c.gz")))
            ' a.bin holds raw random bytes, not gzip, so the call returns False instead of
            ' throwing.
            Assert.False(Archive.Decompresser(Path.Combine(Dossier, "a.bin"), Path.Combine(Dossier, "c.bin")))
        Finally
            Directory.Delete(Dossier, True)
        End Try
        ' And Nothing for bytes: no input, shorter than the length trailer, not gzip.
        Assert.Null(Archive.Compresser(CType(Nothing, Byte())))
        Assert.Null(Archive.Decompresser(New Byte() {1, 2}))
        ' Eight bytes pass the length check but are not gzip.
        Assert.Null(Archive.Decompresser(New Byte() {1, 2, 3, 4, 5, 0, 0, 0}))
    End Sub

    ''' <summary>The check values over "123456789", one per register width and direction.</summary>
    <Theory>
    <InlineData(False, &H7UI, &H0UI, &HF4UI)>
    <InlineData(False, &H1021UI, &HFFFFUI, &H29B1UI)>
    <InlineData(False, &H864CFBUI, &HB704CEUI, &H21CF02UI)>
    <InlineData(False, &H4C11DB7UI, &HFFFFFFFFUI, &H376E6E7UI)>
    <InlineData(True, &HA001UI, &HFFFFUI, &H4B37UI)>
    Public Sub CRC_ValeursDeControle(ByVal Inverser As Boolean, ByVal Polynome As UInteger, ByVal Initialisation As UInteger, ByVal Attendu As UInteger)
        ' Inverser picks the reflected routine, used here only for &HA001. The other rows are
        ' non-reflected registers of 8, 16, 24 and 32 bits, each with its own initial value.
        Assert.Equal(Attendu, If(Inverser, CRC.CalculerCrcInverser("123456789", Polynome, Initialisation), CRC.CalculerCrc("123456789", Polynome, Initialisation)))
    End Sub

    <Fact>
    Public Sub CRC32_XorFinal_EtIndex()
        ' CalculerCrcInverser applies no final XOR itself. XORing with &HFFFFFFFF here gives the
        ' common CRC-32 check value &HCBF43926.
        Assert.Equal(&HCBF43926UI, CRC.CalculerCrcInverser("123456789", &HEDB88320UI, &HFFFFFFFFUI) Xor &HFFFFFFFFUI)
        ' Only the bytes from IndexDebut to IndexFin count.
        Assert.Equal(&H29B1UI, CRC.CalculerCrc("ab123456789cd", &H1021, &HFFFF, 2, 10))
        Assert.Equal(&H4B37UI, CRC.CalculerCrcInverser("ab123456789cd", &HA001, &HFFFF, 2, 10))
    End Sub

    <Fact>
    Public Sub Conversion_Alignements_DansLesDeuxSens()
        Dim Horizontal As StringAlignment, Vertical As StringAlignment
        ' Every ContentAlignment must survive the round trip, so the mapping to a horizontal and
        ' vertical pair is one-to-one.
        For Each Alignement As ContentAlignment In [Enum].GetValues(GetType(ContentAlignment))
            Syvivex.Fonctions.Conversion.ContentAlignmentToStringAlignment(Alignement, Horizontal, Vertical)
            Assert.Equal(Alignement, Syvivex.Fonctions.Conversion.StringAlignmentToContentAlignment(Horizontal, Vertical))
        Next
        Syvivex.Fonctions.Conversion.ContentAlignmentToStringAlignment(ContentAlignment.TopRight, Horizontal, Vertical)
        ' TopRight maps to Far horizontally and Near vertically.
        Assert.Equal({StringAlignment.Far, StringAlignment.Near}, {Horizontal, Vertical})
    End Sub

    ''' <summary>The short formats widen to the larger units that are not zero; the d forms always show days.</summary>
    <Theory>
    <InlineData("mm\:ss", 0, 1, 2, 3, 0, "01:02:03")>
    <InlineData("mm\:ss", 1, 1, 2, 3, 0, "1.01:02:03")>
    <InlineData("ss\.fff", 0, 0, 2, 3, 500, "02:03.500")>
    <InlineData("hh", 2, 5, 0, 0, 0, "2.05")>
    <InlineData("d\.hh", 0, 5, 0, 0, 0, "0.05")>
    <InlineData(Nothing, 0, 1, 2, 3, 500, "01:02:03.500")>
    <InlineData("autre", 1, 1, 2, 3, 500, "1.01:02:03.5000000")>
    Public Sub Conversion_TimeSpanToString(ByVal Format As String, ByVal Jours As Integer, ByVal Heures As Integer, ByVal Minutes As Integer, ByVal Secondes As Integer, ByVal Millisecondes As Integer, ByVal Attendu As String)
        Dim Temps As New TimeSpan(Jours, Heures, Minutes, Secondes, Millisecondes)
        ' A Nothing row tests the one-argument overload. For example, 1 h 2 min 3.5 s gives
        ' "01:02:03.500".
        If Format Is Nothing Then
            Assert.Equal(Attendu, Syvivex.Fonctions.Conversion.TimeSpanToString(Temps))
        Else
            Assert.Equal(Attendu, Syvivex.Fonctions.Conversion.TimeSpanToString(Temps, Format))
        End If
    End Sub

    <Theory>
    <InlineData(" -42 ", -42)>
    <InlineData("ab-12x34", 12)>
    <InlineData("abc", 0)>
    <InlineData("n99999999999", 0)>
    Public Sub Conversion_StringToInteger(ByVal Texte As String, ByVal Attendu As Integer)
        ' The rows show a sign kept when only spaces precede it, "ab-12x34" giving 12, and 0 both
        ' for no digits and for 99999999999, which exceeds Integer.MaxValue (2147483647).
        Assert.Equal(Attendu, Syvivex.Fonctions.Conversion.StringToInteger(Texte))
    End Sub

    <Theory>
    <InlineData(2.789, 2, 2.78)>
    <InlineData(-2.789, 2, -2.78)>
    <InlineData(1234.5, -1, 1230.0)>
    Public Sub Conversion_Tronquer_VersZero(ByVal Valeur As Double, ByVal Decimale As Integer, ByVal Attendu As Double)
        ' Truncation goes toward zero, so 2.789 becomes 2.78 rather than 2.79, and -2.789 becomes
        ' -2.78. A negative Decimale truncates left of the point: 1234.5 becomes 1230.
        Assert.Equal(Attendu, Syvivex.Fonctions.Conversion.Tronquer(Valeur, Decimale))
    End Sub

    <Fact>
    Public Sub Conversion_BCD_DansLesDeuxSens()
        Assert.Equal(CByte(42), Syvivex.Fonctions.Conversion.BCDVersEntier(&H42))
        Assert.Equal(CByte(&H42), Syvivex.Fonctions.Conversion.EntierVersBCD(42))
        For Valeur As Byte = 0 To 99
            Assert.Equal(Valeur, Syvivex.Fonctions.Conversion.BCDVersEntier(Syvivex.Fonctions.Conversion.EntierVersBCD(Valeur)))
        Next
        ' &HFF is not a valid BCD byte; its nibbles are still combined as 15 * 10 + 15 = 165.
        Assert.Equal(CByte(165), Syvivex.Fonctions.Conversion.BCDVersEntier(&HFF))
    End Sub

    ''' <summary>On the X display of DISPLAY.</summary>
    <Fact>
    Public Sub Ecran_FormesRameneesDansLEcran()
        Dim Zone As Rectangle = Screen.PrimaryScreen.WorkingArea
        Using frm As New Form With {.StartPosition = FormStartPosition.Manual}
            ' Moved back inside without resizing.
            frm.Bounds = New Rectangle(Zone.X - 50, Zone.Bottom - 100, 300, 200)
            Ecran.FormInterieurEcran(Screen.PrimaryScreen, frm)
            ' The left edge moves from Zone.X - 50 to Zone.X, and the bottom edge from Zone.Bottom
            ' + 100 up to Zone.Bottom, so Y becomes Zone.Bottom - 200; the size is kept.
            Assert.Equal(New Rectangle(Zone.X, Zone.Bottom - 200, 300, 200), frm.Bounds)
            ' Wider than the area: the right edge wins.
            frm.Bounds = New Rectangle(Zone.X, Zone.Y, Zone.Width + 100, 200)
            Ecran.FormInterieurEcran(Screen.PrimaryScreen, frm)
            ' The form cannot fit, so its right edge is set on Zone.Right, which puts X at Zone.X
            ' - 100.
            Assert.Equal(New Rectangle(Zone.X - 100, Zone.Y, Zone.Width + 100, 200), frm.Bounds)

            ' Clamped to the area, then centred.
            frm.Bounds = New Rectangle(Zone.X - 50, Zone.Y + 10, Zone.Width + 100, 200)
            Ecran.FormVisible(Screen.PrimaryScreen, frm)
            ' FormVisible shrinks the width to Zone.Width instead of shifting. Y stays at Zone.Y +
            ' 10, since the form was already inside vertically.
            Assert.Equal(New Rectangle(Zone.X, Zone.Y + 10, Zone.Width, 200), frm.Bounds)
            ' Wholly past the right and bottom edges, as on another screen: brought in whole.
            frm.Bounds = New Rectangle(Zone.Right + 100, Zone.Bottom + 100, 300, 200)
            Ecran.FormVisible(Screen.PrimaryScreen, frm)
            Assert.Equal(New Rectangle(Zone.Right - 300, Zone.Bottom - 200, 300, 200), frm.Bounds)
            frm.Bounds = New Rectangle(Zone.X + 10, Zone.Y + 10, 300, 200)
            Ecran.FormVisible(Screen.PrimaryScreen, frm, True)
            ' With True, the form is centred with integer division: X = Zone.X + (Zone.Width -
            ' 300) \ 2.
            Assert.Equal(New Rectangle(Zone.X + (Zone.Width - 300) \ 2, Zone.Y + (Zone.Height - 200) \ 2, 300, 200), frm.Bounds)
        End Using

        Dim Maximum As Rectangle = Ecran.ObtenirTailleMaximaleForm(New Integer() {0, 9})
        Dim Debord As Size = Size.Subtract(SystemInformation.PrimaryMonitorMaximizedWindowSize, SystemInformation.WorkingArea.Size)
        ' The expected bounds add half the overhang between the maximised size and the working
        ' area on each side, and half below; Debord.Width \ 2 * 2 rounds an odd width down. An
        ' array holding only 9 gives Rectangle.Empty.
        Assert.Equal(New Rectangle(Zone.X - Debord.Width \ 2, Zone.Y, Zone.Width + Debord.Width \ 2 * 2, Zone.Height + Debord.Height \ 2), Maximum)
        Assert.Equal(Rectangle.Empty, Ecran.ObtenirTailleMaximaleForm(New Integer() {9}))
    End Sub

    ''' <summary>
    ''' A settings type that is written and read back. Nom is given an accented value so the check
    ''' covers non-ASCII text in the file.
    ''' </summary>
    Public Class Reglages
        Public Port As Integer
        Public Nom As String
    End Class

    <Fact>
    Public Sub SerialiserXml_AllerRetour_FichierAbsentOuCasse()
        Dim NomFichier As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & ".xml")
        Try
            SerialiserXml.Ecrire(NomFichier, New Reglages With {.Port = 2009, .Nom = "Décodeur"})
            Dim Lu As Reglages = SerialiserXml.Lire(NomFichier, GetType(Reglages))
            Assert.Equal({"2009", "Décodeur"}, {Lu.Port.ToString(), Lu.Nom})

            ' Truncated XML makes Lire return Nothing rather than throw.
            File.WriteAllText(NomFichier, "<Reglages><Port>")
            Assert.Null(SerialiserXml.Lire(NomFichier, GetType(Reglages)))
        Finally
            File.Delete(NomFichier)
        End Try
        ' After the delete, a missing file also gives Nothing.
        Assert.Null(SerialiserXml.Lire(NomFichier, GetType(Reglages)))
    End Sub

    <Fact>
    Public Sub TraceApp_EcritDansLeDossierDeDonnees()
        ' The Guid makes the message unique, so Contains finds this call's entry and not an older
        ' line of Trace.txt.
        Dim Marque As String = Guid.NewGuid().ToString()
        TraceApp.Ecrire(New InvalidOperationException(Marque))
        ' The file is read right after Ecrire, so the entry must already be written when Ecrire
        ' returns.
        Dim Trace As String = File.ReadAllText(Path.Combine(Fichier.ObtenirRepertoireData(), "Trace.txt"))
        Assert.Contains("System.InvalidOperationException: " & Marque, Trace)
    End Sub

End Class
