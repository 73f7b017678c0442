Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports CameraRecorder

''' <summary>
''' Camera against the network camera stand-in (stubs/CameraSimulee), started under mono on a free port for each test.
''' </summary>
Public Class CameraTests
    Implements IDisposable

    Private ReadOnly _Simulateur As Process
    ''' <summary>
    ''' Filled from the output-reading thread while tests read it, so every access goes through a
    ''' lock on the list itself.
    ''' </summary>
    Private ReadOnly _Lignes As New List(Of String)
    Private ReadOnly _Adresse As String

    Public Sub New()
        Dim Ecoute As New TcpListener(IPAddress.Loopback, 0)
        Ecoute.Start()
        Dim Port As Integer = CType(Ecoute.LocalEndpoint, IPEndPoint).Port
        Ecoute.Stop()
        _Adresse = "127.0.0.1:" & Port
        ' tests/bin/<configuration>/<framework>/ -> stubs/CameraSimulee/bin/<configuration>/<framework>/
        Dim Sortie As New DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory.TrimEnd(Path.DirectorySeparatorChar))
        ' Sortie is the framework folder, so its first parent is the configuration, the second
        ' bin, the third tests and the fourth the repository root, under which the same
        ' configuration and framework names are used again.
        Dim Exe As String = Path.Combine(Sortie.Parent.Parent.Parent.Parent.FullName, "stubs", "CameraSimulee", "bin", Sortie.Parent.Name, Sortie.Name, "CameraSimulee.exe")
        _Simulateur = New Process With {.StartInfo = New ProcessStartInfo("mono", """" & Exe & """ " & Port & " root pass") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler _Simulateur.OutputDataReceived, Sub(s, e)
                                                       ' e.Data is Nothing once the stream ends, so only
                                                       ' real lines are kept.
                                                       If e.Data IsNot Nothing Then SyncLock _Lignes : _Lignes.Add(e.Data) : End SyncLock
                                                   End Sub
        _Simulateur.Start()
        _Simulateur.BeginOutputReadLine()
        If Not SpinWait.SpinUntil(Function() Lignes().Any(Function(l) l.Contains("listening")), 10000) Then
            ' A constructor that fails leaves no object for the test runner to dispose, so the
            ' process is killed here before failing.
            Dispose()
            Assert.Fail("the stand-in did not start: " & Exe)
        End If
        ' Mono's first HTTP request of a process takes about a second (JIT of System.Net); made here, it
        ' does not eat into Camera's 2 s reply time.
        Parametres("root.Network")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Kill is skipped for a process that has already ended; WaitForExit returns only once it
        ' has really gone.
        If Not _Simulateur.HasExited Then _Simulateur.Kill()
        _Simulateur.WaitForExit()
    End Sub

    ''' <summary>
    ''' A copy is returned so callers can search it with LINQ while the output thread keeps adding
    ''' lines.
    ''' </summary>
    Private Function Lignes() As String()
        SyncLock _Lignes
            Return _Lignes.ToArray
        End SyncLock
    End Function

    ''' <summary>
    ''' A group of the stand-in's parameters, read from param.cgi as one line with "|" between the parameters.
    ''' </summary>
    Private Function Parametres(ByVal Groupe As String) As String
        Using Client As New WebClient With {.Credentials = New NetworkCredential("root", "pass")}
            ' Each line ends with CRLF, so after the replacement every parameter, the last one
            ' too, is followed by "|", as the expected strings below show.
            Return Client.DownloadString("http://" & _Adresse & "/axis-cgi/param.cgi?action=list&group=" & Groupe).Replace(vbCrLf, "|")
        End Using
    End Function

    ''' <summary>
    ''' Sends with Envoyer and gives what DonneesRecues brings back.
    ''' </summary>
    Private Shared Function Reponse(ByVal Cam As Camera, ByVal Envoyer As Action) As Camera.EventArgsCamera
        ' DonneesRecues may be raised on another thread; TryTake waits up to 5 s for the first
        ' reply.
        Dim Recues As New BlockingCollection(Of Camera.EventArgsCamera)
        Dim Gestionnaire As Camera.DonneesRecuesEventHandler = Sub(s, e) Recues.Add(e)
        ' The handler is attached before Envoyer runs so a quick reply is not missed, and removed
        ' afterwards so later calls on the same Camera do not feed this collection.
        AddHandler Cam.DonneesRecues, Gestionnaire
        Envoyer()
        Dim Recue As Camera.EventArgsCamera = Nothing
        Assert.True(Recues.TryTake(Recue, 5000), "no reply")
        RemoveHandler Cam.DonneesRecues, Gestionnaire
        Return Recue
    End Function

    <Fact>
    Public Sub Video_DonneLesImagesEnvoyeesEtUnDebit_JusquaFermerConnexion()
        Dim Cam As New Camera(_Adresse, "root", "pass")
        Dim Images As New List(Of Camera.ImageRecue)
        Dim Connecte As New List(Of Boolean)
        AddHandler Cam.ImagesRecues, Sub(s, e)
                                         SyncLock Images : Images.AddRange(e.ImagesRecues) : End SyncLock
                                     End Sub
        AddHandler Cam.ConnexionChange, Sub(s, e)
                                            SyncLock Connecte : Connecte.Add(Cam.Connecte) : End SyncLock
                                        End Sub
        Cam.LireVideoMJPG(10, 30)
        ' At the rate checked below, about 10 frames per second, 25 frames take some two and a
        ' half seconds, well inside the 10 s allowed.
        Assert.True(SpinWait.SpinUntil(Function() Images.Count >= 25, 10000), "too few frames")
        Cam.FermerConnexion()
        Assert.True(SpinWait.SpinUntil(Function() Connecte.Count = 2 AndAlso Lignes().Any(Function(l) l.StartsWith("/axis-cgi/mjpg/video.cgi: end")), 5000), "the stream did not end")
        Assert.Equal({True, False}, Connecte)

        ' Whole JPEG frames, in the order and with the sizes the stand-in sent.
        Dim Envoyees() As Integer = Lignes().Where(Function(l) l.StartsWith("video.cgi: frame")).Select(Function(l) CInt(l.Split(" "c)(3))).ToArray
        Assert.Equal(Envoyees.Take(Images.Count), Images.Select(Function(i) i.Octets.Length))
        ' A JPEG starts with FF D8 and ends with FF D9, so a frame that was cut short or merged
        ' with the next one fails here.
        Assert.All(Images, Sub(i) Assert.Equal({&HFF, &HD8, &HFF, &HD9}, {i.Octets(0), i.Octets(1), i.Octets(i.Octets.Length - 2), i.Octets(i.Octets.Length - 1)}))
        Assert.InRange(Cam.ImagesParSeconde, 8, 12)
        ' Bytes per second must lie between the frame rate times the smallest and the largest
        ' frame sent; for example 10 fps with frames of 9000 to 9500 bytes gives 90000 to 95000.
        Assert.InRange(Cam.OctetsParSeconde, Cam.ImagesParSeconde * Envoyees.Min, Cam.ImagesParSeconde * Envoyees.Max)
    End Sub

    <Fact>
    Public Sub Video_ImagesArriveesEnsemble_ToutesDonnees()
        ' A camera of the test's own that sends five small frames in one write, then waits.
        Dim Ecoute As New TcpListener(IPAddress.Loopback, 0)
        Ecoute.Start()
        Threading.Tasks.Task.Run(Sub()
                                     Using Client As TcpClient = Ecoute.AcceptTcpClient(), Flux As NetworkStream = Client.GetStream()
                                         Dim Lecteur As New StreamReader(Flux, Encoding.ASCII)
                                         ' Skips the request headers up to the blank line; at end
                                         ' of stream ReadLine gives Nothing, which VB compares
                                         ' equal to "", so the loop also ends then.
                                         Do While Lecteur.ReadLine() <> ""
                                         Loop
                                         ' HTTP/1.0 and no Content-Length, so the body runs until
                                         ' the connection closes.
                                         Dim Reponse As New StringBuilder("HTTP/1.0 200 OK" & vbCrLf & "Content-Type: multipart/x-mixed-replace; boundary=b" & vbCrLf & vbCrLf)
                                         For Taille As Integer = 11 To 15
                                             ' Parts of 11 to 15 bytes each have a different size,
                                             ' so the list asserted below shows each part whole
                                             ' and in order.
                                             Reponse.Append("--b" & vbCrLf & "Content-Type: image/jpeg" & vbCrLf & "Content-Length: " & Taille & vbCrLf & vbCrLf & New String("j"c, Taille) & vbCrLf)
                                         Next
                                         Dim Octets() As Byte = Encoding.ASCII.GetBytes(Reponse.ToString)
                                         ' All five parts go in one write, so they can reach
                                         ' Camera in a single read; the 3 s sleep keeps the
                                         ' connection open past the 2 s wait below.
                                         Flux.Write(Octets, 0, Octets.Length)
                                         Thread.Sleep(3000)
                                     End Using
                                 End Sub)
        Dim Cam As New Camera("127.0.0.1:" & CType(Ecoute.LocalEndpoint, IPEndPoint).Port, "root", "pass")
        Dim Images As New List(Of Integer)
        AddHandler Cam.ImagesRecues, Sub(s, e)
                                         SyncLock Images : Images.AddRange(e.ImagesRecues.Select(Function(i) i.Octets.Length)) : End SyncLock
                                     End Sub
        Cam.LireVideoMJPG(10, 30)
        ' No assert on the wait: the comparison at the end reports what actually arrived.
        SpinWait.SpinUntil(Function() Images.Count = 5, 2000)
        Cam.FermerConnexion()
        Ecoute.Stop()
        Assert.Equal({11, 12, 13, 14, 15}, Images)
    End Sub

    <Fact>
    Public Sub Lectures_DonnentLaReponseEtLeCode_EtUnMauvaisMotDePasse401()
        Dim Cam As New Camera(_Adresse, "root", "pass")
        Dim Lectures As (Lire As Action, Commande As Camera.EnumCommande, Debut As String)() = {
            (AddressOf Cam.LireResolutions, Camera.EnumCommande.LireResolutions, "root.Properties.Image.Resolution=640x480,320x240,160x120" & vbCrLf),
            (AddressOf Cam.LireAdresseMAC, Camera.EnumCommande.LireAdresseMAC, "root.Network.eth0.MACAddress=02:00:00:12:34:56" & vbCrLf),
            (AddressOf Cam.LirePTZSupport, Camera.EnumCommande.LirePTZSupport, "root.PTZ.Support.S1.AutoFocus=true" & vbCrLf),
            (AddressOf Cam.LireOpticSetup, Camera.EnumCommande.LireOpticsSetup, "root.Properties.ImageSource.OpticsSetup=yes" & vbCrLf)}
        For Each Lecture In Lectures
            Dim Recue As Camera.EventArgsCamera = Reponse(Cam, Lecture.Lire)
            Assert.Equal(Lecture.Commande, Recue.Commande)
            Assert.Equal(HttpStatusCode.OK, Recue.CodeHttp)
            Assert.StartsWith(Lecture.Debut, Encoding.ASCII.GetString(Recue.Octets))
        Next

        Dim Intrus As New Camera(_Adresse, "root", "faux")
        Dim Refus As Camera.EventArgsCamera = Reponse(Intrus, AddressOf Intrus.LireAdresseMAC)
        Assert.Equal(Camera.EnumCommande.LireAdresseMAC, Refus.Commande)
        Assert.Equal(HttpStatusCode.Unauthorized, Refus.CodeHttp)
    End Sub

    <Fact>
    Public Sub Commandes_ArriventALaCameraAvecLeurArgument()
        Dim Cam As New Camera(_Adresse, "root", "pass")
        Dim Commandes As (Envoyer As Action, Commande As Camera.EnumCommande)() = {
            (Sub() Cam.Panoramique(10), Camera.EnumCommande.Panoramique),
            (Sub() Cam.Inclinaison(-5), Camera.EnumCommande.Inclinaison),
            (Sub() Cam.Zoom(100), Camera.EnumCommande.Zoom),
            (Sub() Cam.MiseAuPoint(3), Camera.EnumCommande.MiseAuPoint),
            (Sub() Cam.Optique(2), Camera.EnumCommande.Optique),
            (Sub() Cam.Luminosite(4), Camera.EnumCommande.Luminosite),
            (Sub() Cam.MiseAuPointAutomatique(False), Camera.EnumCommande.MiseAuPointAutomatique),
            (Sub() Cam.OptiqueAutomatique(False), Camera.EnumCommande.OptiqueAutomatique),
            (Sub() Cam.ZoomOpticsSetup(25), Camera.EnumCommande.ZoomOpticsSetup),
            (Sub() Cam.MiseAuPointOpticsSetup(-50), Camera.EnumCommande.MiseAuPointOpticsSetup),
            (AddressOf Cam.MiseAuPointAutomatiqueOpticsSetup, Camera.EnumCommande.MiseAuPointAutomatiqueOpticsSetup)}
        For Each Commande In Commandes
            Dim Recue As Camera.EventArgsCamera = Reponse(Cam, Commande.Envoyer)
            Assert.Equal(Commande.Commande, Recue.Commande)
            Assert.Equal(HttpStatusCode.OK, Recue.CodeHttp)
        Next

        Assert.Equal("root.PTZ.Position.S1.AutoFocus=Off|root.PTZ.Position.S1.AutoIris=Off|root.PTZ.Position.S1.Brightness=4|root.PTZ.Position.S1.Focus=3|root.PTZ.Position.S1.Iris=2|root.PTZ.Position.S1.Pan=10|root.PTZ.Position.S1.Tilt=-5|root.PTZ.Position.S1.Zoom=100|",
                     Parametres("root.PTZ.Position"))
        Assert.Equal("root.OpticsSetup.AutoFocus=perform|root.OpticsSetup.Focus=-0.5|root.OpticsSetup.Zoom=0.25|", Parametres("root.OpticsSetup"))
    End Sub

End Class
