''' <summary>
''' Short tour of Syvivex.Fonctions: gzip, CRC, conversions, and the screen helpers when a display
''' is there (DISPLAY set, or Windows).
''' </summary>
Module Programme

    Sub Main()
        ' Archive: gzip bytes and back.
        Dim Texte As String = String.Concat(Enumerable.Repeat("Syvivex ", 50))
        ' Texte is "Syvivex " repeated 50 times, 400 ASCII characters, so the gzip length printed
        ' beside it can be compared with 400.
        Dim Gzip() As Byte = Archive.Compresser(Text.Encoding.ASCII.GetBytes(Texte))
        ' True here means that Decompresser gave back exactly the bytes that Compresser took.
        Console.WriteLine("Archive: {0} bytes -> gzip {1} bytes -> back equal: {2}", Texte.Length, Gzip.Length, Text.Encoding.ASCII.GetString(Archive.Decompresser(Gzip)) = Texte)

        ' CRC: the check values over "123456789".
        Console.WriteLine("CRC-16/CCITT-FALSE: {0:X4}", CRC.CalculerCrc("123456789", &H1021, &HFFFF))
        Console.WriteLine("CRC-16/MODBUS: {0:X4}", CRC.CalculerCrcInverser("123456789", &HA001, &HFFFF))
        ' The final XOR with &HFFFFFFFF is applied here, outside the call; the UI suffix keeps
        ' these constants unsigned.
        Console.WriteLine("CRC-32: {0:X8}", CRC.CalculerCrcInverser("123456789", &HEDB88320UI, &HFFFFFFFFUI) Xor &HFFFFFFFFUI)

        ' Conversion, named in full: Microsoft.VisualBasic has a Conversion module too.
        Console.WriteLine("TimeSpanToString(1 h 2 min 3 s, ""mm\:ss""): {0}", Syvivex.Fonctions.Conversion.TimeSpanToString(New TimeSpan(1, 2, 3), "mm\:ss"))
        Console.WriteLine("StringToInteger(""ab-12x34""): {0}", Syvivex.Fonctions.Conversion.StringToInteger("ab-12x34"))
        Console.WriteLine("Tronquer(-2.789, 2): {0}", Syvivex.Fonctions.Conversion.Tronquer(-2.789, 2))
        Console.WriteLine("BCDVersEntier(&H42): {0}, EntierVersBCD(42): &H{1:X2}", Syvivex.Fonctions.Conversion.BCDVersEntier(&H42), Syvivex.Fonctions.Conversion.EntierVersBCD(42))
        Dim Horizontal As StringAlignment, Vertical As StringAlignment
        ' The next line converts the pair back, so its output shows whether BottomCenter survives
        ' the round trip.
        Syvivex.Fonctions.Conversion.ContentAlignmentToStringAlignment(ContentAlignment.BottomCenter, Horizontal, Vertical)
        Console.WriteLine("BottomCenter: {0}/{1} -> {2}", Horizontal, Vertical, Syvivex.Fonctions.Conversion.StringAlignmentToContentAlignment(Horizontal, Vertical))

        ' Ecran: only with a display.
        If Environment.OSVersion.Platform = PlatformID.Unix AndAlso String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DISPLAY")) Then
            Console.WriteLine("Ecran: no display (set DISPLAY)")
            Return
        End If
        ' The form starts at -50,-50, so it begins partly above and left of the screen.
        Using frm As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(-50, -50, 300, 200)}
            Console.WriteLine("Ecran: working area {0}", Screen.PrimaryScreen.WorkingArea)
            Ecran.FormInterieurEcran(Screen.PrimaryScreen, frm)
            Console.WriteLine("FormInterieurEcran: {0}", frm.Bounds)
            ' The form is now 100 pixels wider than the working area and starts 50 pixels left of
            ' it.
            frm.Bounds = New Rectangle(-50, 10, Screen.PrimaryScreen.WorkingArea.Width + 100, 200)
            Ecran.FormVisible(Screen.PrimaryScreen, frm, True)
            Console.WriteLine("FormVisible centred: {0}", frm.Bounds)
        End Using
        ' The doubled braces print a literal "{0}" in the label.
        Console.WriteLine("ObtenirTailleMaximaleForm({{0}}): {0}", Ecran.ObtenirTailleMaximaleForm(New Integer() {0}))
    End Sub

End Module
