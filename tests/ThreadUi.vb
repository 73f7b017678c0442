Imports System.Reflection
Imports DecoderSettings

''' <summary>
''' The thread of the tests' forms, where each body runs in turn: My.Forms keeps FormMain's default
''' instance per thread, and FormFirmware reaches FormMain through it.
''' </summary>
Public Class ThreadUi
    Private Shared ReadOnly _Corps As New Concurrent.BlockingCollection(Of Action)

    Shared Sub New()
        Dim Fil As New Threading.Thread(Sub()
            For Each Corps As Action In _Corps.GetConsumingEnumerable()
                Corps()
            Next
        End Sub)
        Fil.IsBackground = True
        Fil.Start()
    End Sub

    ''' <summary>
    ''' Runs Corps with FormMain started on these settings (Nothing: none); then closes the forms and
    ''' puts back the Settings.xml of before.
    ''' </summary>
    Public Shared Sub AvecFormMain(ByVal Reglages As Parametres, ByVal Corps As Action(Of FormMain))
        Dim Erreur As Exception = Nothing, Fin As New Threading.ManualResetEventSlim
        _Corps.Add(Sub()
            Dim Chemin As String = IO.Path.Combine(Syvivex.Fonctions.Fichier.ObtenirRepertoireData(), "Settings.xml")
            Dim Avant() As Byte = If(IO.File.Exists(Chemin), IO.File.ReadAllBytes(Chemin), Nothing)
            Try
                IO.File.Delete(Chemin)
                If Reglages IsNot Nothing Then Parametres.Ecrire(Reglages)
                Corps(Demarrer())
            Catch ex As Exception
                Erreur = ex
            Finally
                For Each Ouverte As Form In Application.OpenForms.Cast(Of Form).Reverse().ToArray()
                    Ouverte.Close()
                Next
                If Avant Is Nothing Then IO.File.Delete(Chemin) Else IO.File.WriteAllBytes(Chemin, Avant)
                Fin.Set()
            End Try
        End Sub)
        Fin.Wait()
        If Erreur IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Erreur).Throw()
    End Sub

    ''' <summary>Runs Corps with a decoder stand-in and FormMain connected to it.</summary>
    Public Shared Sub AvecDecodeur(ByVal Corps As Action(Of FormMain, DecodeurSimule), Optional ByVal Protocole As Integer = 2)
        Using Decodeur As New DecodeurSimule
            AvecFormMain(ReglagesIp(Decodeur.Port, Protocole), Sub(F)
                Verifier(Connecter(F))
                Corps(F, Decodeur)
            End Sub)
        End Using
    End Sub

    ''' <summary>FormMain's default instance, shown as the program shows it (a new one after a close).</summary>
    Public Shared Function Demarrer() As FormMain
        Global.DecoderSettings.My.MyProject.Forms.FormMain.Show()
        Return Global.DecoderSettings.My.MyProject.Forms.FormMain
    End Function

    ''' <summary>Settings in French for 127.0.0.1:Port over IP, searching there.</summary>
    Public Shared Function ReglagesIp(ByVal Port As Integer, Optional ByVal Protocole As Integer = 2) As Parametres
        Return New Parametres With {.UtiliserPortCom = False, .AddresseIP = "127.0.0.1", .PortDestination = Port, .PortLocal = DecodeurSimule.PortLibre(), .Protocole = Protocole, .Langue = "fr", .Params = "127.0.0.1"}
    End Function

    ''' <summary>Fails unless the condition holds within Delai ms; the forms' events run.</summary>
    Public Shared Sub Verifier(ByVal Condition As Func(Of Boolean), Optional ByVal Delai As Integer = 5000)
        Assert.True(DecodeurSimule.Attendre(Condition, Delai))
    End Sub

    ''' <summary>Clicks btConnecter; gives the condition of an answering decoder.</summary>
    Public Shared Function Connecter(ByVal F As FormMain) As Func(Of Boolean)
        F.btConnecter.PerformClick()
        Return Function() F.lblConnecter.Text = "" AndAlso F.btDemarrer.Enabled
    End Function

    ''' <summary>How many frames starting with Debut ("NS;35"...) the stand-in got.</summary>
    Public Shared Function Recues(ByVal Decodeur As DecodeurSimule, ByVal Debut As String) As Integer
        Return Decodeur.Sortie.Where(Function(Ligne) Ligne.StartsWith("< $" & Debut)).Count()
    End Function

    ''' <summary>
    ''' A timer that, until disposed, answers the message boxes (Mono's are Forms): it adds each one's
    ''' text to Textes and clicks its first button, OK.
    ''' </summary>
    Public Shared Function Repondre(ByVal Textes As List(Of String)) As Timer
        Dim Minuterie As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler Minuterie.Tick, Sub()
            For Each Boite As Form In Application.OpenForms.Cast(Of Form).Where(Function(Ouverte) Ouverte.GetType().Name = "MessageBoxForm" AndAlso Ouverte.Visible).ToArray()
                Textes.Add(CStr(Boite.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Boite)))
                Boite.Controls.OfType(Of Button).First().PerformClick()
            Next
        End Sub
        Return Minuterie
    End Function
End Class
