' Example of CameraRecorder's Camera: reads the resolutions and the MAC address, streams a few seconds of
' video, sends a pan and a zoom, then closes.
' Run: mono Exemple.exe [address:port] [user] [password]   (defaults: 127.0.0.1:8080 root pass)
Imports System.Threading
Imports CameraRecorder

Module Exemple

    ''' <summary>
    ''' Arguments are positional: a user can only be given after an address, and a password only
    ''' after both.
    ''' </summary>
    Sub Main(ByVal Arguments() As String)
        Dim Cam As New Camera(If(Arguments.Length > 0, Arguments(0), "127.0.0.1:8080"), If(Arguments.Length > 1, Arguments(1), "root"), If(Arguments.Length > 2, Arguments(2), "pass"))
        ' Each command answer sets this event, and each WaitOne below takes one answer or gives up
        ' after 5000 ms; its result is ignored, so a silent camera only slows the run.
        Dim Reponse As New AutoResetEvent(False)
        Dim NbImages As Integer = 0
        AddHandler Cam.DonneesRecues, Sub(Sender As Object, e As Camera.EventArgsCamera)
                                          Console.WriteLine(e.Commande.ToString & ": " & CInt(e.CodeHttp) & " " & e.CodeHttp.ToString)
                                          If e.Octets IsNot Nothing Then Console.Write(Cam.Encodage.GetString(e.Octets))
                                          Reponse.Set()
                                      End Sub
        AddHandler Cam.ConnexionChange, Sub(Sender As Object, e As EventArgs) Console.WriteLine("Connected: " & Cam.Connecte)
        ' Interlocked keeps the frame count exact if frames are reported from more than one
        ' thread.
        AddHandler Cam.ImagesRecues, Sub(Sender As Object, e As Camera.EventArgsCameraImage) Interlocked.Add(NbImages, e.ImagesRecues.Length)

        Cam.LireResolutions()
        Reponse.WaitOne(5000)
        Cam.LireAdresseMAC()
        Reponse.WaitOne(5000)

        Cam.LireVideoMJPG(10, 30)
        ' The rates are sampled three times, once a second, while the stream runs.
        For Seconde As Integer = 1 To 3
            Thread.Sleep(1000)
            Console.WriteLine("Frames/s: " & Cam.ImagesParSeconde & ", bytes/s: " & Cam.OctetsParSeconde)
        Next
        Cam.Panoramique(10)
        Reponse.WaitOne(5000)
        Cam.Zoom(100)
        Reponse.WaitOne(5000)
        Cam.FermerConnexion()
        Console.WriteLine("Frames received: " & NbImages)
    End Sub

End Module
