' Stand-in for a network camera (a device), not the real thing: a small HTTP server on 127.0.0.1 that
' answers the CGI requests of CameraRecorder's Camera (video.cgi, param.cgi, ptz.cgi, opticssetup.cgi)
' from the parameters it keeps, behind HTTP Basic with the user and password it was started with.
' Start: mono CameraSimulee.exe [port] [user] [password]   (defaults: 8080 root pass)
Imports System.Drawing.Imaging
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Module CameraSimulee
    Private Const SEPARATEUR As String = "image-suivante"
    Private _Autorisation As String
    ''' <summary>
    ''' The camera's parameters by full name; param.cgi lists them, ptz.cgi and opticssetup.cgi change them.
    ''' </summary>
    Private ReadOnly _Parametres As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
        {"root.Properties.Image.Resolution", "640x480,320x240,160x120"},
        {"root.Network.eth0.MACAddress", "02:00:00:12:34:56"},
        {"root.PTZ.Support.S1.RelativePan", "true"}, {"root.PTZ.Support.S1.RelativeTilt", "true"},
        {"root.PTZ.Support.S1.RelativeZoom", "true"}, {"root.PTZ.Support.S1.RelativeFocus", "true"},
        {"root.PTZ.Support.S1.RelativeIris", "true"}, {"root.PTZ.Support.S1.RelativeBrightness", "true"},
        {"root.PTZ.Support.S1.AutoFocus", "true"}, {"root.PTZ.Support.S1.AutoIris", "true"},
        {"root.PTZ.Position.S1.Pan", "0"}, {"root.PTZ.Position.S1.Tilt", "0"}, {"root.PTZ.Position.S1.Zoom", "0"},
        {"root.PTZ.Position.S1.Focus", "0"}, {"root.PTZ.Position.S1.Iris", "0"}, {"root.PTZ.Position.S1.Brightness", "0"},
        {"root.PTZ.Position.S1.AutoFocus", "On"}, {"root.PTZ.Position.S1.AutoIris", "On"},
        {"root.Properties.ImageSource.OpticsSetup", "yes"},
        {"root.OpticsSetup.Zoom", "0"}, {"root.OpticsSetup.Focus", "0"}, {"root.OpticsSetup.AutoFocus", "none"}}

    Sub Main(ByVal Arguments() As String)
        Dim Port As String = If(Arguments.Length > 0, Arguments(0), "8080")
        Dim Utilisateur As String = If(Arguments.Length > 1, Arguments(1), "root")
        Dim MotPasse As String = If(Arguments.Length > 2, Arguments(2), "pass")
        _Autorisation = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(Utilisateur & ":" & MotPasse))
        Dim Ecoute As New HttpListener
        Ecoute.Prefixes.Add("http://127.0.0.1:" & Port & "/")
        Ecoute.Start()
        Console.WriteLine("Camera stand-in listening on 127.0.0.1:" & Port)
        Do
            Dim Contexte As HttpListenerContext = Ecoute.GetContext()
            Dim Fil As New Thread(Sub() Repondre(Contexte))
            Fil.IsBackground = True
            Fil.Start()
        Loop
    End Sub

    ''' <summary>
    ''' Answers one request: 401 with the Basic challenge without the right credentials, else the CGI asked.
    ''' </summary>
    Private Sub Repondre(ByVal Contexte As HttpListenerContext)
        Dim Requete As HttpListenerRequest = Contexte.Request
        Dim Reponse As HttpListenerResponse = Contexte.Response
        Try
            If Requete.Headers("Authorization") <> _Autorisation Then
                Console.WriteLine("401 " & Requete.Url.PathAndQuery)
                Reponse.StatusCode = 401
                Reponse.AddHeader("WWW-Authenticate", "Basic realm=""CameraSimulee""")
            Else
                Console.WriteLine(Requete.Url.PathAndQuery)
                Select Case Requete.Url.AbsolutePath
                    Case "/axis-cgi/mjpg/video.cgi"
                        EnvoyerVideo(Requete, Reponse)
                    Case "/axis-cgi/param.cgi"
                        EcrireTexte(Reponse, ListerGroupe(Requete.QueryString("group")))
                    Case "/axis-cgi/com/ptz.cgi"
                        Modifier("root.PTZ.Position.S1.", Requete, Reponse)
                    Case "/axis-cgi/opticssetup.cgi"
                        Modifier("root.OpticsSetup.", Requete, Reponse)
                    Case Else
                        Reponse.StatusCode = 404
                End Select
            End If
            Reponse.Close()
        Catch ex As Exception
            ' A request that fails is cut: so ends a video stream whose client left.
            Console.WriteLine(Requete.Url.AbsolutePath & ": end (" & ex.GetType.Name & ")")
            Reponse.Abort()
        End Try
    End Sub

    ''' <summary>
    ''' The parameters of a group as name=value lines; a group without "root." is taken under root.
    ''' </summary>
    Private Function ListerGroupe(ByVal Groupe As String) As String
        If Not Groupe.StartsWith("root.", StringComparison.OrdinalIgnoreCase) Then Groupe = "root." & Groupe
        Dim Texte As New StringBuilder
        SyncLock _Parametres
            For Each Parametre As KeyValuePair(Of String, String) In _Parametres
                If Parametre.Key.Equals(Groupe, StringComparison.OrdinalIgnoreCase) OrElse Parametre.Key.StartsWith(Groupe & ".", StringComparison.OrdinalIgnoreCase) Then
                    Texte.Append(Parametre.Key & "=" & Parametre.Value & vbCrLf)
                End If
            Next
        End SyncLock
        If Texte.Length = 0 Then Texte.Append("# Error: no parameter in group '" & Groupe & "'" & vbCrLf)
        Return Texte.ToString
    End Function

    ''' <summary>
    ''' Takes each argument into the parameter of that name under Prefixe: "name=value" sets it, "rname=step"
    ''' adds the step to it. An unknown name or a step that is no number gives 400 and changes nothing.
    ''' </summary>
    Private Sub Modifier(ByVal Prefixe As String, ByVal Requete As HttpListenerRequest, ByVal Reponse As HttpListenerResponse)
        SyncLock _Parametres
            Dim Valeurs As New Dictionary(Of String, String)
            For Each Nom As String In Requete.QueryString.AllKeys
                Dim Valeur As String = Requete.QueryString(Nom)
                Dim Ancienne As String = Nothing
                Dim Pas, Actuelle As Decimal
                If _Parametres.ContainsKey(Prefixe & Nom) Then
                    Valeurs(Prefixe & Nom) = Valeur
                ElseIf Nom.StartsWith("r") AndAlso _Parametres.TryGetValue(Prefixe & Nom.Substring(1), Ancienne) AndAlso
                       Decimal.TryParse(Valeur, NumberStyles.Float, CultureInfo.InvariantCulture, Pas) AndAlso
                       Decimal.TryParse(Ancienne, NumberStyles.Float, CultureInfo.InvariantCulture, Actuelle) Then
                    Valeurs(Prefixe & Nom.Substring(1)) = (Actuelle + Pas).ToString(CultureInfo.InvariantCulture)
                Else
                    Reponse.StatusCode = 400
                    EcrireTexte(Reponse, "# Error: bad argument " & Nom & "=" & Valeur & vbCrLf)
                    Return
                End If
            Next
            For Each Parametre As KeyValuePair(Of String, String) In Valeurs
                _Parametres(Parametre.Key) = Parametre.Value
            Next
        End SyncLock
    End Sub

    Private Sub EcrireTexte(ByVal Reponse As HttpListenerResponse, ByVal Texte As String)
        Dim Octets() As Byte = Encoding.ASCII.GetBytes(Texte)
        Reponse.ContentType = "text/plain"
        Reponse.ContentLength64 = Octets.Length
        Reponse.OutputStream.Write(Octets, 0, Octets.Length)
    End Sub

    ''' <summary>
    ''' Streams JPEG frames as multipart/x-mixed-replace at the fps asked until the client leaves; each part's
    ''' headers end with Content-Length, the last line before the blank one.
    ''' </summary>
    Private Sub EnvoyerVideo(ByVal Requete As HttpListenerRequest, ByVal Reponse As HttpListenerResponse)
        Dim Resolutions() As String
        SyncLock _Parametres
            Resolutions = _Parametres("root.Properties.Image.Resolution").Split(","c)
        End SyncLock
        Dim Resolution As String = If(Requete.QueryString("resolution"), Resolutions(0))
        Dim Fps As Integer = Math.Max(1, CInt(If(Requete.QueryString("fps"), "10")))
        Dim Qualite As Integer = 100 - CInt(If(Requete.QueryString("compression"), "30"))
        If Not Resolutions.Contains(Resolution) Then
            Reponse.StatusCode = 400
            EcrireTexte(Reponse, "# Error: bad resolution " & Resolution & vbCrLf)
            Return
        End If
        Dim Taille() As String = Resolution.Split("x"c)
        Reponse.ContentType = "multipart/x-mixed-replace; boundary=" & SEPARATEUR
        Dim Chrono As Stopwatch = Stopwatch.StartNew()
        Dim Numero As Integer = 0
        Do
            Numero += 1
            Dim Jpeg() As Byte = DessinerImage(CInt(Taille(0)), CInt(Taille(1)), Qualite, Numero)
            Dim Partie As New MemoryStream
            Dim Entete() As Byte = Encoding.ASCII.GetBytes("--" & SEPARATEUR & vbCrLf & "Content-Type: image/jpeg" & vbCrLf & "Content-Length: " & Jpeg.Length & vbCrLf & vbCrLf)
            Partie.Write(Entete, 0, Entete.Length)
            Partie.Write(Jpeg, 0, Jpeg.Length)
            Partie.Write({13, 10}, 0, 2)
            Reponse.OutputStream.Write(Partie.ToArray, 0, CInt(Partie.Length))
            Reponse.OutputStream.Flush()
            Console.WriteLine("video.cgi: frame " & Numero & ", " & Jpeg.Length & " bytes")
            Dim Attente As Long = Numero * 1000 \ Fps - Chrono.ElapsedMilliseconds
            If Attente > 0 Then Thread.Sleep(CInt(Attente))
        Loop
    End Sub

    ''' <summary>
    ''' A test card: colour bars, with a disc that moves and a row of squares that show the frame number in binary.
    ''' </summary>
    Private Function DessinerImage(ByVal Largeur As Integer, ByVal Hauteur As Integer, ByVal Qualite As Integer, ByVal Numero As Integer) As Byte()
        Dim Couleurs() As Color = {Color.White, Color.Yellow, Color.Cyan, Color.Lime, Color.Magenta, Color.Red, Color.Blue, Color.Black}
        Using Image As New Bitmap(Largeur, Hauteur), Dessin As Graphics = Graphics.FromImage(Image), Flux As New MemoryStream
            For Ix As Integer = 0 To Couleurs.Length - 1
                Using Pinceau As New SolidBrush(Couleurs(Ix))
                    Dessin.FillRectangle(Pinceau, Ix * Largeur \ Couleurs.Length, 0, Largeur \ Couleurs.Length + 1, Hauteur)
                End Using
            Next
            Dim Cote As Integer = Hauteur \ 6
            Dessin.FillEllipse(Brushes.Gray, (Numero * 8) Mod Largeur, Hauteur \ 2 - Cote \ 2, Cote, Cote)
            For Bit As Integer = 0 To 15
                Dessin.FillRectangle(If((Numero >> Bit And 1) = 1, Brushes.White, Brushes.Black), Bit * Largeur \ 16, Hauteur - Cote, Largeur \ 16, Cote)
            Next
            Dim Parametres As New EncoderParameters(1)
            Parametres.Param(0) = New EncoderParameter(Imaging.Encoder.Quality, CLng(Qualite))
            Image.Save(Flux, ImageCodecInfo.GetImageEncoders().First(Function(c) c.MimeType = "image/jpeg"), Parametres)
            Return Flux.ToArray
        End Using
    End Function

End Module
