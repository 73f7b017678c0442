Imports System.Net
Imports System.Net.Sockets
Imports DecoderSettings
Imports Syvivex.Chronometre
Imports Tests.ThreadUi

''' <summary>
''' The firmware update from FormMain's menu through FormFirmware, to the stand-in.
''' </summary>
<Collection("Decodeur")>
Public Class FormFirmwareTests

    <Fact>
    Public Sub MiseAJour_AnnuleeEndommageePuisEntiere()
        Using Decodeur As New DecodeurSimule("--miseajour"), Relais As New UdpClient(New IPEndPoint(IPAddress.Loopback, 0))
            ' With Abimer set, the relay changes a byte of the next block and rebuilds its frame.
            Dim Abimer As Boolean
            Threading.Tasks.Task.Run(Sub()
                Dim Source As IPEndPoint = Nothing, Programme As IPEndPoint = Nothing
                Do
                    Dim Octets() As Byte = Relais.Receive(Source), Bloc As Trame = Trame.Lire(Text.Encoding.ASCII.GetString(Octets).TrimEnd())
                    If Abimer AndAlso Bloc?.Commande = "FB" Then
                        Bloc.Champs(1) = If(Bloc.Champs(1).StartsWith("0"), "1", "0") & Bloc.Champs(1).Substring(1)
                        Octets = Text.Encoding.ASCII.GetBytes(Trame.Construire("FB", Bloc.Champs))
                        Abimer = False
                    End If
                    If Source.Port <> Decodeur.Port Then Programme = Source
                    Relais.Send(Octets, Octets.Length, If(Source.Port = Decodeur.Port, Programme, New IPEndPoint(IPAddress.Loopback, Decodeur.Port)))
                Loop
            End Sub)
            Dim Fichier As String = IO.Path.Combine(Decodeur.Repertoire, "decodeur.bin"), Firmware(300000) As Byte, Textes As New List(Of String)
            Call New Random(3).NextBytes(Firmware)
            IO.File.WriteAllBytes(Fichier, Firmware)
            AvecFormMain(ReglagesIp(CType(Relais.Client.LocalEndPoint, IPEndPoint).Port), Sub(F)
                ' In update mode the decoder answers no command: only the port is there.
                F.btConnecter.PerformClick()
                Verifier(Function() F.Chronometre.Connexion = Systeme.EnumConnexion.PortCom)
                Assert.Equal("Connexion en cours...", F.lblConnecter.Text)
                Using Repondre(Textes)
                    ' From the modal dialog's loop: OK while sending cancels (no end reaches the decoder);
                    ' a damaged send; a whole one.
                    F.BeginInvoke(New Action(Sub()
                        Dim Dialogue As FormFirmware = Application.OpenForms.OfType(Of FormFirmware).Single()
                        Dialogue.txtFichierDecodeur.Text = Fichier
                        For Envoi As Integer = 1 To 3
                            Dialogue.btOK.PerformClick()
                            If Envoi = 1 AndAlso DecodeurSimule.Attendre(Function() Dialogue.pbMiseJourDecodeur.Value > 0) Then Dialogue.btOK.PerformClick()
                            Dim Reponses As Integer = Envoi
                            DecodeurSimule.Attendre(Function() Textes.Count = Reponses, 20000)
                            Abimer = Envoi = 1
                        Next
                        ' A send still going is cancelled, so that the dialog closes.
                        If Dialogue.btOK.Text <> "OK" Then Dialogue.btOK.PerformClick()
                        Dialogue.Close()
                    End Sub))
                    F.tsmiMiseJourDecodeur.PerformClick()
                    Assert.Equal({"La mise à jour a échoué.", "La mise à jour a échoué.", "La mise à jour a réussi."}, Textes.Select(Function(Texte) Texte.Split(CChar(vbCr))(0)))
                End Using
                Assert.Equal({"endommagé", "entier"}, Decodeur.Sortie.Where(Function(Ligne) Ligne.StartsWith("Firmware reçu")).Select(Function(Ligne) Ligne.Split(" "c).Last()))
                Assert.Equal(Firmware, IO.File.ReadAllBytes(IO.Path.Combine(Decodeur.Repertoire, "firmware_recu.bin")))
                ' Then the program connects again with its own settings and shows what arrives.
                Verifier(Function() F.Chronometre.Connexion = Systeme.EnumConnexion.Connecte AndAlso F.txtLog.Text.Contains("$ST;"))
            End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub Dialogue_SansConnexion_NeConnectePasEtLacheLeDecodeur()
        AvecFormMain(ReglagesIp(DecodeurSimule.PortLibre()), Sub(F)
            F.BeginInvoke(New Action(Sub() Application.OpenForms.OfType(Of FormFirmware).Single().Close()))
            F.tsmiMiseJourDecodeur.PerformClick()
            Assert.Equal({"Deconnecte", "Connecter"}, {F.Chronometre.Connexion.ToString, F.btConnecter.Text})
            ' The closed dialog no longer handles the decoder's update events.
            Assert.Null(GetType(Systeme).GetField("MiseAJourProgressionEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F.Chronometre))
        End Sub)
    End Sub

End Class
