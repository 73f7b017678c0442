Imports System.Net
Imports System.IO
Imports System.Text
Imports Syvivex

Public Class Camera
    ''' <summary>
    ''' Read size for each BeginRead call. A connection's buffer starts at four times this size and
    ''' is grown so that one full read always fits past IndexBuffer.
    ''' </summary>
    Private Const TAILLE_BUFFER As Integer = 8192
    ''' <summary>
    ''' Created once the video stream is open and set by FermerConnexionHttp when that stream ends,
    ''' so FermerConnexion can wait for the read loop to finish before clearing state.
    ''' </summary>
    Private _SignalFermeture As System.Threading.AutoResetEvent
    Private _AdresseIp As String
    Private _Utilisateur As String
    Private _MotPasse As String
    Private _ImagesSeconde As Integer
    Private _Compression As Integer
    Private _Resolution As String
    Private _Connecte As Boolean
    ''' <summary>
    ''' Set by FermerConnexion and checked before every new read. Once it is true, the next read
    ''' step closes the connection instead of reading.
    ''' </summary>
    Private _Arreter As Boolean
    ''' <summary>
    ''' Code page 1252 decodes the frame header text from which each image size is parsed.
    ''' </summary>
    Private _Encodage As Text.Encoding = Text.Encoding.GetEncoding(1252)
    Private _IndexImage As Integer
    ''' <summary>
    ''' Size of the frame being assembled. Zero means its headers have not been parsed yet, so the
    ''' next read searches for them again.
    ''' </summary>
    Private _TailleImage As Integer
    Private _Boundary As String
    ''' <summary>
    ''' These two are refreshed about once a second from _NbImages and _NbOctets, so they report the
    ''' last full window rather than a running average.
    ''' </summary>
    Private _ImagesParSeconde As Integer
    Private _OctetsParSeconde As Integer
    ''' <summary>
    ''' Reset in Initialisation and started when video is requested. Its elapsed time is added to
    ''' _DateHeureConnexion to stamp each frame, and compared with _SauvTempsChrono to close each
    ''' one-second counting window.
    ''' </summary>
    Private _StopWatch As New System.Diagnostics.Stopwatch
    Private _DateHeureConnexion As DateTime
    Private _SauvTempsChrono As TimeSpan
    Private _NbImages As Integer
    Private _NbOctets As Integer
    ''' <summary>
    ''' Frames waiting to be delivered together through ImagesRecues. The list is cleared after each
    ''' event and in Initialisation.
    ''' </summary>
    Private _ImagesRecues As New List(Of ImageRecue)
    Private _Panoramique As Boolean
    Private _Inclinaison As Boolean
    Private _Zoom As Boolean
    Private _ZoomOpticSetup As Boolean
    Private _MiseAuPointAutomatique As Boolean
    Private _OptiqueAutomatique As Boolean
    Private _MiseAuPointAutomatiqueOpticsSetup As Boolean

    Public Enum EnumCommande
        LireVideoMJPG
        LireResolutions
        LireAdresseMAC
        LirePTZSupport
        LireOpticsSetup
        Panoramique
        Inclinaison
        Zoom
        Luminosite
        MiseAuPoint
        Optique
        MiseAuPointAutomatique
        OptiqueAutomatique
        MiseAuPointAutomatiqueOpticsSetup
        MiseAuPointOpticsSetup
        ZoomOpticsSetup
    End Enum
    ''' <summary>
    ''' Per-request state, passed as the async state object through the response, timeout and read
    ''' callbacks, so several commands can run at once, each with its own buffer.
    ''' </summary>
    Public Class ConnexionHttp
        Public RequeteHttp As HttpWebRequest
        Public ReponseHttp As HttpWebResponse
        Public ReponseStream As IO.Stream
        Public Buffer(TAILLE_BUFFER * 4 - 1) As Byte
        ''' <summary>
        ''' Count of valid bytes at the start of Buffer. Reads append at this index, and extracted
        ''' frames are removed from the front.
        ''' </summary>
        Public IndexBuffer As Integer
        Public Commande As EnumCommande
        Public Sub New(ByVal Commande As EnumCommande)
            RequeteHttp = Nothing
            ReponseHttp = Nothing
            ReponseStream = Nothing
            IndexBuffer = 0
            Me.Commande = Commande
        End Sub
        Public Sub Fermer()
            If ReponseStream IsNot Nothing Then ReponseStream.Close()
            If ReponseHttp IsNot Nothing Then ReponseHttp.Close()
            RequeteHttp = Nothing
            ReponseHttp = Nothing
            ReponseStream = Nothing
            Buffer = Nothing
        End Sub
    End Class
    Public Class ImageRecue
        Public DateHeure As DateTime
        Public Octets() As Byte
        Public Sub New(ByVal TailleDonnees As Integer, ByVal DateHeure As DateTime)
            Me.DateHeure = DateHeure
            ReDim Octets(TailleDonnees - 1)
        End Sub
    End Class
    Public Class EventArgsCameraImage
        Inherits System.EventArgs
        Public ImagesRecues() As ImageRecue
        Public Sub New(ByVal ImagesRecues() As ImageRecue)
            Me.ImagesRecues = ImagesRecues
        End Sub
    End Class
    ''' <summary>
    ''' Payload of DonneesRecues, raised when a command's connection ends, whether it succeeded,
    ''' failed or timed out.
    ''' </summary>
    Public Class EventArgsCamera
        Inherits System.EventArgs
        Public Commande As EnumCommande
        Public CodeHttp As HttpStatusCode
        Public Octets() As Byte
        Public Sub New(ByVal ConnexionHttp As ConnexionHttp)
            Me.Commande = ConnexionHttp.Commande
            ' No response means the request was aborted or failed before headers arrived, and this
            ' is reported as a request timeout.
            If ConnexionHttp.ReponseHttp IsNot Nothing Then
                Me.CodeHttp = ConnexionHttp.ReponseHttp.StatusCode
                ' Only the IndexBuffer valid bytes are copied, so a 412-byte parameter list gives
                ' a 412-element array. With no bytes, Octets stays Nothing.
                If ConnexionHttp.IndexBuffer Then
                    ReDim Me.Octets(ConnexionHttp.IndexBuffer - 1)
                    Array.Copy(ConnexionHttp.Buffer, Me.Octets, Me.Octets.Length)
                End If
            Else
                Me.CodeHttp = HttpStatusCode.RequestTimeout
            End If
        End Sub
        ''' <summary>
        ''' Allocates an Octets array of the given size but leaves it zero-filled; nothing is copied
        ''' from the connection.
        ''' </summary>
        Public Sub New(ByVal ConnexionHttp As ConnexionHttp, ByVal TailleDonnees As Integer)
            Me.Commande = ConnexionHttp.Commande
            If ConnexionHttp.ReponseHttp IsNot Nothing Then
                Me.CodeHttp = ConnexionHttp.ReponseHttp.StatusCode
                ReDim Me.Octets(TailleDonnees - 1)
            End If
        End Sub
    End Class
    Public Event ConnexionChange(ByVal Sender As Object, ByVal e As EventArgs)
    Public Event DonneesRecues(ByVal Sender As Object, ByVal e As EventArgsCamera)
    ''' <summary>
    ''' At above 10 requested frames per second, several frames are grouped into one event so that
    ''' it fires at most about every 100 ms.
    ''' </summary>
    Public Event ImagesRecues(ByVal Sender As Object, ByVal e As EventArgsCameraImage)

    Public ReadOnly Property ImagesParSeconde() As Integer
        Get
            Return _ImagesParSeconde
        End Get
    End Property
    Public ReadOnly Property OctetsParSeconde() As Integer
        Get
            Return _OctetsParSeconde
        End Get
    End Property
    Public ReadOnly Property Connecte() As Boolean
        Get
            Return _Connecte
        End Get
    End Property
    Public Property Encodage() As Text.Encoding
        Get
            Return _Encodage
        End Get
        Set(ByVal value As Text.Encoding)
            _Encodage = value
        End Set
    End Property
    Public Sub New()
        Initialisation()
    End Sub
    Public Sub New(ByVal AdresseIp As String, ByVal Utilisateur As String, ByVal MotPasse As String)
        Me.New()
        Connexion(AdresseIp, Utilisateur, MotPasse)
    End Sub
    ''' <summary>
    ''' Returns the object to its unconnected state. The address, credentials and last video
    ''' settings are kept.
    ''' </summary>
    Private Sub Initialisation()
        _SignalFermeture = Nothing
        _StopWatch.Reset()
        _DateHeureConnexion = Nothing
        _SauvTempsChrono = Nothing
        _NbImages = 0
        _NbOctets = 0
        _IndexImage = 0
        _TailleImage = 0
        _Boundary = ""
        _ImagesRecues.Clear()
        _Arreter = False
        _Connecte = False
    End Sub
    ''' <summary>
    ''' Waits up to 2 seconds for the read loop to signal that the video stream has closed, then
    ''' resets state. If no video stream was opened, there is no wait.
    ''' </summary>
    Public Sub FermerConnexion()
        _Arreter = True
        If _SignalFermeture IsNot Nothing Then
            _SignalFermeture.WaitOne(2000)
            _SignalFermeture.Close()
        End If
        Initialisation()
    End Sub
    ''' <summary>
    ''' Only stores the values used by each later request; nothing is sent or checked here.
    ''' </summary>
    Public Sub Connexion(ByVal AdresseIp As String, ByVal Utilisateur As String, ByVal MotPasse As String)
        Me._AdresseIp = AdresseIp
        Me._Utilisateur = Utilisateur
        Me._MotPasse = MotPasse
    End Sub
    Public Sub LireVideoMJPG(ByVal ImagesSeconde As Integer, ByVal Compression As Integer, Optional ByVal Resolution As String = "")
        _ImagesSeconde = ImagesSeconde
        _Compression = Compression
        _Resolution = Resolution
        ' With 15, 30 and "640x480" the query becomes fps=15&compression=30&resolution=640x480. An
        ' empty resolution leaves that pair out.
        Dim Arguments As String = "fps=" & ImagesSeconde & "&compression=" & Compression
        If Resolution <> "" Then Arguments &= "&resolution=" & Resolution
        EnvoyerCommande(EnumCommande.LireVideoMJPG, Arguments)
    End Sub
    Public Sub LireResolutions()
        EnvoyerCommande(EnumCommande.LireResolutions, "group=Properties.Image.Resolution")
    End Sub
    Public Sub LireAdresseMAC()
        EnvoyerCommande(EnumCommande.LireAdresseMAC, "group=Network.eth0.MACAddress")
    End Sub
    Public Sub LirePTZSupport()
        EnvoyerCommande(EnumCommande.LirePTZSupport, "group=root.PTZ.Support.S1")
    End Sub
    Public Sub LireOpticSetup()
        EnvoyerCommande(EnumCommande.LireOpticsSetup, "group=root.Properties.ImageSource.OpticsSetup")
    End Sub
    Public Sub MiseAuPointAutomatique(ByVal Valeur As Boolean)
        Dim Arguments As String
        If Valeur Then
            Arguments = "autofocus=On"
        Else
            Arguments = "autofocus=Off"
        End If
        EnvoyerCommande(EnumCommande.MiseAuPointAutomatique, Arguments)
    End Sub
    Public Sub OptiqueAutomatique(ByVal Valeur As Boolean)
        Dim Arguments As String
        If Valeur Then
            Arguments = "autoiris=On"
        Else
            Arguments = "autoiris=Off"
        End If
        EnvoyerCommande(EnumCommande.OptiqueAutomatique, Arguments)
    End Sub
    Public Sub Panoramique(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.Panoramique, "rpan=" & Valeur.ToString)
    End Sub
    Public Sub Inclinaison(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.Inclinaison, "rtilt=" & Valeur.ToString)
    End Sub
    Public Sub Zoom(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.Zoom, "rzoom=" & Valeur.ToString)
    End Sub
    Public Sub MiseAuPoint(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.MiseAuPoint, "rfocus=" & Valeur.ToString)
    End Sub
    Public Sub Optique(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.Optique, "riris=" & Valeur.ToString)
    End Sub
    Public Sub Luminosite(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.Luminosite, "rbrightness=" & Valeur.ToString)
    End Sub
    Public Sub MiseAuPointAutomatiqueOpticsSetup()
        EnvoyerCommande(EnumCommande.MiseAuPointAutomatiqueOpticsSetup, "autofocus=perform")
    End Sub
    Public Sub ZoomOpticsSetup(ByVal Valeur As Integer)
        ' Divides by 100 as a Double and formats with the invariant culture, so 250 gives
        ' rzoom=2.5 with a dot whatever the local culture.
        EnvoyerCommande(EnumCommande.ZoomOpticsSetup, "rzoom=" & (Valeur / 100).ToString(Globalization.CultureInfo.InvariantCulture))
    End Sub
    Public Sub MiseAuPointOpticsSetup(ByVal Valeur As Integer)
        EnvoyerCommande(EnumCommande.MiseAuPointOpticsSetup, "rfocus=" & (Valeur / 100).ToString(Globalization.CultureInfo.InvariantCulture))
    End Sub
    ''' <summary>
    ''' Builds the URL for the command, starts the request asynchronously and returns at once.
    ''' Results arrive only through the events.
    ''' </summary>
    Private Sub EnvoyerCommande(ByVal Commande As EnumCommande, Optional ByVal Arguments As String = "")
        Try
            Dim ConnexionHttp As New ConnexionHttp(Commande)
            ' Milliseconds allowed for the response headers to arrive. The automatic focus of
            ' optics setup gets 10 seconds instead of 2.
            Dim TimeOut As Integer = 2000
            Select Case Commande
                Case EnumCommande.LireVideoMJPG
                    ConnexionHttp.RequeteHttp = WebRequest.Create("http://" & _AdresseIp & "/axis-cgi/mjpg/video.cgi?" & Arguments)
                    ' Starts frame timing and zeroes the counters of the first one-second window.
                    _StopWatch.Start()
                    _DateHeureConnexion = System.DateTime.Now
                    _SauvTempsChrono = _StopWatch.Elapsed
                    _NbImages = 0
                    _NbOctets = 0
                ' Read commands ask the parameter CGI to list one parameter group. The reply body
                ' later comes back whole through DonneesRecues.
                Case EnumCommande.LireResolutions, EnumCommande.LireAdresseMAC, EnumCommande.LirePTZSupport, EnumCommande.LireOpticsSetup
                    ConnexionHttp.RequeteHttp = WebRequest.Create("http://" & _AdresseIp & "/axis-cgi/param.cgi?action=list&usergroup=admin&" & Arguments)
                Case EnumCommande.Panoramique, EnumCommande.Inclinaison, EnumCommande.Zoom, EnumCommande.Luminosite, EnumCommande.MiseAuPoint, EnumCommande.Optique, EnumCommande.MiseAuPointAutomatique, EnumCommande.OptiqueAutomatique
                    ConnexionHttp.RequeteHttp = WebRequest.Create("http://" & _AdresseIp & "/axis-cgi/com/ptz.cgi?" & Arguments)
                Case EnumCommande.MiseAuPointAutomatiqueOpticsSetup, EnumCommande.MiseAuPointOpticsSetup, EnumCommande.ZoomOpticsSetup
                    ConnexionHttp.RequeteHttp = WebRequest.Create("http://" & _AdresseIp & "/axis-cgi/opticssetup.cgi?" & Arguments)
                    If Commande = EnumCommande.MiseAuPointAutomatiqueOpticsSetup Then
                        TimeOut = 10000
                    End If
            End Select
            ConnexionHttp.RequeteHttp.Credentials = New NetworkCredential(_Utilisateur, _MotPasse)
            ' Waits once on the response's wait handle for at most TimeOut ms; if nothing arrives
            ' in time, BeginGetResponseTimeOut aborts the request. The limit covers only the
            ' headers, not the later reads of the body.
            System.Threading.ThreadPool.RegisterWaitForSingleObject(ConnexionHttp.RequeteHttp.BeginGetResponse(AddressOf BeginGetResponseCallBack, ConnexionHttp).AsyncWaitHandle, AddressOf BeginGetResponseTimeOut, ConnexionHttp, TimeOut, True)
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Aborting makes EndGetResponse in BeginGetResponseCallBack throw, so the connection is closed
    ''' and reported there.
    ''' </summary>
    Private Sub BeginGetResponseTimeOut(ByVal State As Object, ByVal TimeOut As Boolean)
        Dim ConnexionHttp As ConnexionHttp
        If TimeOut Then
            ConnexionHttp = State
            If ConnexionHttp.RequeteHttp IsNot Nothing Then ConnexionHttp.RequeteHttp.Abort()
        End If
    End Sub
    Private Sub BeginGetResponseCallBack(ByVal ar As IAsyncResult)
        Dim ConnexionHttp As ConnexionHttp
        Dim Erreur As Boolean = False
        ConnexionHttp = ar.AsyncState
        Try
            ConnexionHttp.ReponseHttp = ConnexionHttp.RequeteHttp.EndGetResponse(ar)
            If ConnexionHttp.ReponseHttp.StatusCode = HttpStatusCode.OK Then
                If ConnexionHttp.Commande = EnumCommande.LireVideoMJPG Then
                    ' The boundary is the text after "boundary=" in the content type, prefixed
                    ' with two dashes. For example, "multipart/x-mixed-replace; boundary=frame"
                    ' gives "--frame".
                    _Boundary = "--" & ConnexionHttp.ReponseHttp.ContentType.Substring(ConnexionHttp.ReponseHttp.ContentType.IndexOf("boundary=") + 9)
                End If
                ConnexionHttp.ReponseStream = ConnexionHttp.ReponseHttp.GetResponseStream
                If ConnexionHttp.Commande = EnumCommande.LireVideoMJPG Then
                    ' Only the video stream counts as a lasting connection: it gets the close
                    ' signal, sets Connecte and raises ConnexionChange.
                    _SignalFermeture = New System.Threading.AutoResetEvent(False)
                    _Connecte = True
                    RaiseEvent ConnexionChange(Me, New EventArgs())
                End If
                ' Every successful command, not only video, goes on to read its body
                ' asynchronously.
                DemarrerLectureAsynchrone(ConnexionHttp)
            Else
                Erreur = True
            End If
        Catch ex As WebException
            ' A WebException may still carry a response, such as a 401, whose status code then
            ' reaches DonneesRecues through FermerConnexionHttp.
            ConnexionHttp.ReponseHttp = ex.Response
            Erreur = True
        Catch ex As Exception
            TraceApp.Ecrire(ex)
            Erreur = True
        Finally
            If Erreur Then FermerConnexionHttp(ConnexionHttp)
        End Try
    End Sub
    ''' <summary>
    ''' Each completed read comes back here, which forms the read loop; the stop flag is checked
    ''' before every read.
    ''' </summary>
    Private Sub DemarrerLectureAsynchrone(ByVal ConnexionHttp As ConnexionHttp)
        If Not _Arreter Then
            ' Grows the buffer to about twice its length when fewer than TAILLE_BUFFER bytes are
            ' free past IndexBuffer. For example, 24576 bytes used out of 32768 triggers growth,
            ' while 20000 does not.
            If ConnexionHttp.IndexBuffer + TAILLE_BUFFER >= ConnexionHttp.Buffer.Length Then
                ReDim Preserve ConnexionHttp.Buffer(ConnexionHttp.Buffer.Length * 2)
            End If
            ConnexionHttp.ReponseStream.BeginRead(ConnexionHttp.Buffer, ConnexionHttp.IndexBuffer, TAILLE_BUFFER, AddressOf BeginReadCallBack, ConnexionHttp)
        Else
            FermerConnexionHttp(ConnexionHttp)
        End If
    End Sub
    ''' <summary>
    ''' Every connection ends here: the data is reported, video connection state is updated, then
    ''' the HTTP objects are released.
    ''' </summary>
    Private Sub FermerConnexionHttp(ByVal ConnexionHttp As ConnexionHttp)
        ' While a video stream is being stopped on purpose, no DonneesRecues is raised. Any other
        ' ending, including an error on the video stream, is reported.
        If Not (_Arreter AndAlso ConnexionHttp.Commande = EnumCommande.LireVideoMJPG) Then
            RaiseEvent DonneesRecues(Me, New EventArgsCamera(ConnexionHttp))
        End If
        If ConnexionHttp.Commande = EnumCommande.LireVideoMJPG Then
            _Connecte = False
            ' Lets a FermerConnexion that is waiting on this signal go on.
            If _SignalFermeture IsNot Nothing Then _SignalFermeture.Set()
            RaiseEvent ConnexionChange(Me, New EventArgs())
        End If
        ConnexionHttp.Fermer()
    End Sub
    ''' <summary>
    ''' Appends the bytes just read. For video it cuts complete frames out of the buffer; for other
    ''' commands it keeps every byte until the stream ends.
    ''' </summary>
    Private Sub BeginReadCallBack(ByVal ar As IAsyncResult)
        Dim ConnexionHttp As ConnexionHttp, ImagePrise As Boolean
        ConnexionHttp = ar.AsyncState
        Try
            Dim NbOctetsLus As Integer = ConnexionHttp.ReponseStream.EndRead(ar)
            ' Zero bytes means the server closed the stream, which ends the connection.
            If NbOctetsLus > 0 Then
                ConnexionHttp.IndexBuffer += NbOctetsLus
                If ConnexionHttp.Commande = EnumCommande.LireVideoMJPG Then
                    ' A read can bring several frames: each is taken in turn, until what is left is partial.
ImageSuivante:
                    ImagePrise = False
                    If _TailleImage = 0 Then
                        ' Searches from the start of the buffer for the blank line (CR LF CR LF)
                        ' that ends a part's headers. The image begins four bytes after it.
                        Dim Ixd As Integer = RechercheIndexBuffer(ConnexionHttp.Buffer, {13, 10, 13, 10}, 0, ConnexionHttp.IndexBuffer - 1)
                        If Ixd <> -1 Then
                            _IndexImage = Ixd + 4
                            ' Steps back from the end of the headers to the last space. The text
                            ' between that space and the blank line is read as the image size.
                            Ixd = RechercheIndexBuffer(ConnexionHttp.Buffer, {32}, Ixd - 1, 0)
                            If Ixd <> -1 Then
                                Ixd += 1
                                ' With headers ending in "Content-Length: 5120" the digits 5120
                                ' are parsed. If parsing fails, _TailleImage stays zero and the
                                ' search repeats after the next read.
                                Integer.TryParse(_Encodage.GetString(ConnexionHttp.Buffer, Ixd, _IndexImage - 4 - Ixd), _TailleImage)
                            End If
                        End If
                    End If
                    If _TailleImage <> 0 Then
                        ' Until the whole image is in the buffer, _TailleImage is kept and later
                        ' reads add to the same frame.
                        If ConnexionHttp.IndexBuffer - _IndexImage >= _TailleImage Then
                            Dim ImageRecue As New ImageRecue(_TailleImage, _DateHeureConnexion.Add(_StopWatch.Elapsed))
                            Array.Copy(ConnexionHttp.Buffer, _IndexImage, ImageRecue.Octets, 0, _TailleImage)
                            _ImagesRecues.Add(ImageRecue)
                            Dim Ixd As Integer = _IndexImage + _TailleImage
                            ' Drops the frame and everything before it. For example, with 9000
                            ' bytes held and an 8000-byte image starting at 60, 940 bytes are left
                            ' and moved to the front.
                            ConnexionHttp.IndexBuffer -= Ixd
                            If ConnexionHttp.IndexBuffer Then Array.Copy(ConnexionHttp.Buffer, Ixd, ConnexionHttp.Buffer, 0, ConnexionHttp.IndexBuffer)
                            _NbImages += 1
                            _NbOctets += _TailleImage
                            Dim TempsEcoule As TimeSpan = _StopWatch.Elapsed
                            TempsEcoule = TempsEcoule.Subtract(_SauvTempsChrono)
                            ' If 25 frames were counted when 1.02 s have passed since the window
                            ' began, ImagesParSeconde becomes 25 and a new window starts.
                            If TempsEcoule.TotalMilliseconds > 999 Then
                                _ImagesParSeconde = _NbImages
                                _OctetsParSeconde = _NbOctets
                                _SauvTempsChrono = _StopWatch.Elapsed
                                _NbImages = 0
                                _NbOctets = 0
                            End If
                            _TailleImage = 0
                            ImagePrise = True
                            'Si Images/Seconde > 10, attente de 100 ms entre chaque événement sinon affichage à chaque réception
                            If _ImagesSeconde > 10 Then
                                'Vérification si la durée couverts par les images est supérieur à 100 ms
                                TempsEcoule = _ImagesRecues(_ImagesRecues.Count - 1).DateHeure.Subtract(_ImagesRecues(0).DateHeure)
                                ' At 25 fps, frames 40 ms apart are held until the fourth arrives;
                                ' the span then reaches 120 ms and all four are raised.
                                If TempsEcoule.TotalMilliseconds <= 99 Then GoTo FinPas
                            End If
                            RaiseEvent ImagesRecues(Me, New EventArgsCameraImage(_ImagesRecues.ToArray))
                            _ImagesRecues.Clear()
                        End If
                    End If
FinPas:
                    ' Loops only after a frame was taken, since the remaining bytes may already
                    ' hold the next complete frame.
                    If ImagePrise Then GoTo ImageSuivante
                End If
                DemarrerLectureAsynchrone(ConnexionHttp)
            Else
                FermerConnexionHttp(ConnexionHttp)
            End If
        Catch ex As Exception
            TraceApp.Ecrire(ex)
            FermerConnexionHttp(ConnexionHttp)
        End Try
    End Sub
    ''' <summary>
    ''' Returns where Recherche starts in Buffer, searching inclusively forward or backward by the
    ''' order of the two indices, or -1 if it is absent. It is called backward only with one byte,
    ''' where the result is that byte's own index.
    ''' </summary>
    Private Function RechercheIndexBuffer(ByVal Buffer() As Byte, ByVal Recherche() As Byte, ByVal IndexDebutBuffer As Integer, ByVal IndexFinBuffer As Integer) As Integer
        Dim Ixr As Integer = 0
        Dim Pas As Integer
        If IndexDebutBuffer < IndexFinBuffer Then
            Pas = 1
        Else
            Pas = -1
        End If
        For Ixb As Integer = IndexDebutBuffer To IndexFinBuffer Step Pas
            ' On a mismatch, matching restarts from the first byte of Recherche.
            If Buffer(Ixb) <> Recherche(Ixr) Then
                Ixr = 0
            Else
                Ixr += 1
                If Ixr = Recherche.Length Then
                    Return Ixb - Recherche.Length + 1
                End If
            End If
        Next
        Return -1
    End Function
End Class
