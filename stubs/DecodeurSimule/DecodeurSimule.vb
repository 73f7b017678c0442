' Stand-in for the race-timing decoder and its Ethernet module (a device): not the real decoder, a
' console program that keeps a decoder's state and answers the frames of Syvivex.Chronometre (Trame)
' from it, over UDP on 127.0.0.1 only: the data port (--port, default 2008) and the module's
' configuration and search port (Systeme.PORT_CONFIGURATION). While running it sends a passing now
' and then. Started with --miseajour it is a decoder in update mode: it answers the firmware frames
' alone, until a whole firmware has arrived.
Imports System.Net
Imports System.Net.Sockets
Imports Syvivex.Chronometre

Module DecodeurSimule
    Private ReadOnly _Encodage As Text.Encoding = Text.Encoding.GetEncoding(1252)
    Private ReadOnly _Verrou As New Object
    Private ReadOnly _Hasard As New Random
    Private _Donnees As UdpClient
    Private _Configuration As UdpClient
    ''' <summary>Who last spoke on the data port: the answers and the passings go there.</summary>
    Private _Client As IPEndPoint
    Private _Etat As New EtatChronometre With {.NiveauSTA = 50, .NiveauBOX = 50}
    ''' <summary>The decoder's clock is this computer's plus this offset.</summary>
    Private _Decalage As TimeSpan
    Private _Reglages As New ConfigurationDecodeur With {.Protocole = Systeme.EnumProtocole.SyvivexUsbV2012, .TonaliteBoucle = {1000, 700, 490, 0, 0}}
    Private _Module As New ConfigurationModuleEthernet With {.IpLocal = "127.0.0.1", .IpMasque = "255.0.0.0", .IpPasserelle = "127.0.0.1", .IpDistante = "127.0.0.1", .PortLocal = 2010, .PortDistant = 2008, .AdresseMAC = "02-00-00-00-20-08"}
    Private _Distant As New Dictionary(Of String, String)
    ''' <summary>The passings not acknowledged, as frames.</summary>
    Private _Passages As New List(Of String)
    Private _NumeroPassage As Integer
    Private _MiseAJour As Boolean
    Private _Firmware As IO.MemoryStream
    Private _FirmwareAnnonce() As String
    Private _BlocSuivant As Integer

    Sub Main(ByVal Arguments() As String)
        Dim Index As Integer = Array.IndexOf(Arguments, "--port")
        If Index <> -1 Then _Module.PortDistant = CInt(Arguments(Index + 1))
        _MiseAJour = Arguments.Contains("--miseajour")
        Ecouter(_Module)
        Console.WriteLine("Décodeur simulé : données 127.0.0.1:{0}, configuration {1}{2}", _Module.PortDistant, Systeme.PORT_CONFIGURATION, If(_MiseAJour, ", en mode mise à jour", ""))
        Do
            Threading.Thread.Sleep(_Hasard.Next(2000, 5000))
            SyncLock _Verrou
                If _Etat.EnMarche AndAlso Not _MiseAJour AndAlso _Client IsNot Nothing Then
                    _NumeroPassage += 1
                    _Passages.Add(Trame.Construire("PA", _NumeroPassage, If(_Hasard.Next(2) = 0, "STA", "BOX"), _Hasard.Next(1, 1000), Syvivex.Fonctions.Conversion.TimeSpanToString(Horloge().TimeOfDay)))
                    Envoyer(_Passages.Last())
                End If
            End SyncLock
        Loop
    End Sub

    Private Function Horloge() As Date
        Return Date.Now + _Decalage
    End Function

    ''' <summary>
    ''' Opens the data and configuration ports on the module's address, which must be this computer's
    ''' loopback; each is read by a thread of its own.
    ''' </summary>
    Private Sub Ecouter(ByVal Reglage As ConfigurationIp)
        Dim Adresse As IPAddress = IPAddress.Parse(Reglage.IpLocal)
        If Not IPAddress.IsLoopback(Adresse) Then Throw New ArgumentException("Le décodeur simulé n'écoute que sur 127.x.x.x : " & Reglage.IpLocal)
        _Donnees = New UdpClient(New IPEndPoint(Adresse, Reglage.PortDistant))
        _Configuration = New UdpClient(New IPEndPoint(Adresse, Systeme.PORT_CONFIGURATION))
        For Each Client As UdpClient In {_Donnees, _Configuration}
            Dim Lecture As New Threading.Thread(Sub() Lire(Client))
            Lecture.IsBackground = True
            Lecture.Start()
        Next
    End Sub

    Private Sub Lire(ByVal Client As UdpClient)
        Dim Source As IPEndPoint = Nothing
        Do
            Dim Texte As String
            Try
                Texte = _Encodage.GetString(Client.Receive(Source))
            Catch ex As Exception
                Return ' closed by a new IP setting
            End Try
            For Each Ligne As String In Texte.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Console.WriteLine("< " & Ligne)
                Dim Recue As Trame = Trame.Lire(Ligne)
                If Recue Is Nothing Then Continue For
                SyncLock _Verrou
                    If Client Is _Configuration Then
                        TraiterModule(Recue, Source)
                    Else
                        _Client = Source
                        Traiter(Recue)
                    End If
                End SyncLock
            Next
        Loop
    End Sub

    Private Sub Envoyer(ByVal Texte As String, Optional ByVal Client As UdpClient = Nothing, Optional ByVal Destination As IPEndPoint = Nothing)
        Dim Octets() As Byte = _Encodage.GetBytes(Texte)
        Console.Write("> " & Texte)
        Dim Socket As UdpClient = If(Client, _Donnees)
        Socket.Send(Octets, Octets.Length, If(Destination, _Client))
    End Sub

    Private Sub TraiterModule(ByVal Recue As Trame, ByVal Source As IPEndPoint)
        Select Case Recue.Commande
            Case "MR", "MS"
                Envoyer(Trame.Construire("MC", _Module.VersChamps()), _Configuration, Source)
            Case "MW"
                Dim Nouveau As ConfigurationModuleEthernet = ConfigurationModuleEthernet.Lire(Recue.Champs.Concat({_Module.AdresseMAC}).ToArray())
                Envoyer(Trame.Construire("MC", Nouveau.VersChamps()), _Configuration, Source)
                ' The module restarts on its new address; one it can't take keeps the old one.
                _Donnees.Close()
                _Configuration.Close()
                Try
                    Ecouter(Nouveau)
                    _Module = Nouveau
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                    Ecouter(_Module)
                End Try
        End Select
    End Sub

    Private Sub Traiter(ByVal Recue As Trame)
        Dim Champs() As String = Recue.Champs
        If _MiseAJour Then
            TraiterMiseAJour(Recue)
            Return
        End If
        Select Case Recue.Commande
            Case "DE", "AR"
                _Etat.EnMarche = Recue.Commande = "DE"
            Case "NS"
                _Etat.NiveauSTA = CInt(Champs(0))
            Case "NB"
                _Etat.NiveauBOX = CInt(Champs(0))
            Case "HE"
                _Decalage = Horloge().Date + TimeSpan.Parse(Champs(0), Globalization.CultureInfo.InvariantCulture) - Date.Now
            Case "DA"
                _Decalage = Date.ParseExact(Champs(0), "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture) + Horloge().TimeOfDay - Date.Now
            Case "ET"
            Case "AC"
                _Passages.Clear()
                Envoyer(Trame.Construire("OK", "AC"))
                Return
            Case "RE"
                _Passages.ForEach(Sub(Passage) Envoyer(Passage))
                Return
            Case "BD", "ND", "GP", "RP", "RA"
                _Distant(Recue.Commande) = String.Join(";", Champs)
                Envoyer(Trame.Construire("OK", {Recue.Commande}.Concat(Champs).ToArray()))
                Return
            Case "EC"
                _Reglages = ConfigurationDecodeur.Lire(Champs)
                Envoyer(Trame.Construire("CF", _Reglages.VersChamps()))
                Return
            Case "LC"
                Envoyer(Trame.Construire("CF", _Reglages.VersChamps()))
                Return
            Case Else
                Return
        End Select
        _Etat.BruitSTA = _Hasard.Next(0, 20)
        _Etat.BruitBOX = _Hasard.Next(0, 20)
        _Etat.DateHeure = Horloge()
        Envoyer(Trame.Construire("ST", _Etat.VersChamps()))
    End Sub

    ''' <summary>
    ''' The firmware arrives as its size and CRC-32 (FD), blocks in order (FB, a block sent again is
    ''' acknowledged again) and its end (FF), answered 1 when the whole file arrived.
    ''' </summary>
    Private Sub TraiterMiseAJour(ByVal Recue As Trame)
        Select Case Recue.Commande
            Case "FD"
                _FirmwareAnnonce = Recue.Champs
                _Firmware = New IO.MemoryStream
                _BlocSuivant = 1
                Envoyer(Trame.Construire("FA", 0))
            Case "FB"
                Dim Bloc As Integer = CInt(Recue.Champs(0))
                If _Firmware Is Nothing OrElse Bloc > _BlocSuivant OrElse Bloc < _BlocSuivant - 1 Then Return
                If Bloc = _BlocSuivant Then
                    Dim Hex As String = Recue.Champs(1)
                    For I As Integer = 0 To Hex.Length - 2 Step 2
                        _Firmware.WriteByte(Convert.ToByte(Hex.Substring(I, 2), 16))
                    Next
                    _BlocSuivant += 1
                End If
                Envoyer(Trame.Construire("FA", Bloc))
            Case "FF"
                If _Firmware Is Nothing Then Return
                Dim Octets() As Byte = _Firmware.ToArray()
                Dim Crc32 As String = (Syvivex.Fonctions.CRC.CalculerCrcInverser(Octets, &HEDB88320UI, &HFFFFFFFFUI) Xor &HFFFFFFFFUI).ToString("X8")
                Dim Entier As Boolean = Octets.Length = CInt(_FirmwareAnnonce(0)) AndAlso Crc32 = _FirmwareAnnonce(1)
                Console.WriteLine("Firmware reçu : {0} octets, CRC-32 {1}, {2}", Octets.Length, Crc32, If(Entier, "entier", "endommagé"))
                If Entier Then
                    IO.File.WriteAllBytes("firmware_recu.bin", Octets)
                    Console.WriteLine("Enregistré dans " & IO.Path.GetFullPath("firmware_recu.bin") & " ; le décodeur redémarre.")
                    _MiseAJour = False
                End If
                _Firmware = Nothing
                Envoyer(Trame.Construire("FR", If(Entier, 1, 0)))
        End Select
    End Sub

End Module
