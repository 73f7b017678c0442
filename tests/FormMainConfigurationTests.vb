Imports System.Net
Imports System.Reflection
Imports DecoderSettings
Imports Tests.ThreadUi

''' <summary>
''' FormMain's Configuration tab and module search against the decoder stand-in.
''' </summary>
<Collection("Decodeur")>
Public Class FormMainConfigurationTests

    ''' <summary>
    ''' The tab's fields; the tones read by choosing each loop kind.
    ''' </summary>
    Private Shared Function Onglet(ByVal F As FormMain) As String
        ' Builds one space-separated snapshot of the tab: the eight boxes as x (checked) or - in
        ' name order, then the time zone, protocol, interval, race time as HH:mm and loop kind, so
        ' a single string comparison covers every field.
        Dim Champs As New List(Of Object) From {String.Concat(Cases(F).Select(Function(C) If(C.Checked, "x", "-"))), F.cbConfigurationFuseauHoraire.SelectedValue, F.cbConfigurationProtocole.SelectedValue,
            F.numConfigurationTopSynchronisationIntervalle.Value, F.dtConfigurationConfigurationTopSynchronisationTempsCourse.Value.ToString("HH:mm"), F.cbConfigurationTypeBoucle.SelectedValue}
        ' One numeric field shows the tone of whichever loop kind is selected, so all five kinds 0
        ' to 4 are selected in turn; calling Onglet therefore leaves the selector on kind 4.
        For Boucle As Integer = 0 To 4
            F.cbConfigurationTonaliteBoucle.SelectedValue = Boucle
            Champs.Add(F.numConfigurationTonaliteBoucle.Value)
        Next
        Return String.Join(" ", Champs)
    End Function

    Private Shared Function Cases(ByVal F As FormMain) As CheckBox()
        ' Sorting by Name gives each box a fixed index, which
        ' Configuration_EcrireRelireChampParChamp uses from 0 to 7.
        Return F.gbConfiguration.Controls.OfType(Of CheckBox).OrderBy(Function(C) C.Name).ToArray()
    End Function

    <Fact>
    Public Sub Configuration_EcrireRelireChampParChamp()
        AvecDecodeur(Sub(F, Decodeur)
            F.tcMenu.SelectedTab = F.tpConfiguration
            For I As Integer = 0 To 7
                ' I Mod 3 <> 1 unchecks indices 1, 4 and 7, giving the pattern "x-xx-xx-" asserted
                ' below.
                Cases(F)(I).Checked = I Mod 3 <> 1
            Next
            F.cbConfigurationFuseauHoraire.SelectedValue = 330
            F.cbConfigurationProtocole.SelectedValue = 5
            F.numConfigurationTopSynchronisationIntervalle.Value = 15
            ' 615 minutes after midnight is 10:15, the time in the expected snapshot.
            F.dtConfigurationConfigurationTopSynchronisationTempsCourse.Value = Date.Today.AddMinutes(615)
            F.cbConfigurationTypeBoucle.SelectedValue = 1
            ' Each loop kind keeps its own tone.
            For Boucle As Integer = 0 To 4
                F.cbConfigurationTonaliteBoucle.SelectedValue = Boucle
                ' Tones 900, 800, 700, 600 and 500 for kinds 0 to 4, all different, so a kind
                ' showing another kind's tone is caught.
                F.numConfigurationTonaliteBoucle.Value = 900 - 100 * Boucle
            Next
            Dim Ecrit As String = Onglet(F)
            Assert.Equal("x-xx-xx- 330 5 15 10:15 1 900 800 700 600 500", Ecrit)
            F.btConfigurationEcrire.PerformClick()
            Verifier(Function() F.Chronometre.Configuration IsNot Nothing)
            ' Started again, the program reads it back, and the module's IP settings.
            F.Close()
            ' After Close, Demarrer gives a new default instance with empty fields, which must
            ' connect again before it can read anything.
            F = Demarrer()
            Verifier(Connecter(F))
            F.tcMenu.SelectedTab = F.tpConfiguration
            F.btConfigurationLire.PerformClick()
            Verifier(Function() Onglet(F) = Ecrit AndAlso F.numConfigurationPortDistant.Value = Decodeur.Port)
            Assert.Equal("127.0.0.1 255.0.0.0 2010", String.Join(" ", F.ciConfigurationAdresseIP.Value, F.ciConfigurationMasque.Value, F.numConfigurationPortLocal.Value))
        End Sub)
    End Sub

    <Fact>
    Public Sub ModuleIp_EcritPuisReconnecteALaNouvelleAdresse()
        AvecDecodeur(Sub(F, Decodeur)
            F.tcMenu.SelectedTab = F.tpConfiguration
            F.btConfigurationLire.PerformClick()
            Verifier(Function() F.numConfigurationPortDistant.Value = Decodeur.Port)
            ' An address off this computer's network (with the mask) is red, with why.
            F.ciConfigurationAdresseIP.Value = IPAddress.Parse("127.0.0.2")
            F.ciConfigurationMasque.Value = IPAddress.Parse("255.255.255.255")
            Assert.Equal(Color.Red, F.ciConfigurationAdresseIP.ForeColor)
            Assert.StartsWith("Cette adresse n'est pas sur le réseau", F.ttInfoBulle.GetToolTip(F.ciConfigurationAdresseIP))
            F.ciConfigurationMasque.Value = IPAddress.Parse("255.0.0.0")
            Assert.NotEqual(Color.Red, F.ciConfigurationAdresseIP.ForeColor)
            Assert.Equal("", F.ttInfoBulle.GetToolTip(F.ciConfigurationAdresseIP))
            ' Written once confirmed, the module restarts there; the program follows.
            Dim PortDistant As Integer = DecodeurSimule.PortLibre(), Textes As New List(Of String)
            F.numConfigurationPortDistant.Value = PortDistant
            F.numConfigurationPortLocal.Value = DecodeurSimule.PortLibre()
            ' The timer clicks OK on the confirmation box; disposing it at End Using stops it
            ' answering later boxes.
            Using Repondre(Textes)
                F.btConfigurationIpEcrire.PerformClick()
                ' Single also fails if the click showed no box or more than one.
                Assert.Matches("(?s)^Les paramètres IP du module Ethernet vont être écrits.*Cliquez sur OK pour continuer\.$", Textes.Single())
                Verifier(Function() F.frmPatienter IsNot Nothing AndAlso F.frmPatienter.lblPatienter.Text = "Les paramètres IP ont été écrits.")
                ' Waits up to 8000 ms instead of Verifier's default 5000, because the module
                ' restarts and the form reconnects before it is enabled again.
                Verifier(Function() F.Enabled AndAlso F.btDemarrer.Enabled AndAlso Recues(Decodeur, "LC") = 2 AndAlso Recues(Decodeur, "MR") = 2, 8000)
            End Using
            ' The connection fields now hold the address and ports that were written, so the next
            ' connection uses them.
            Assert.Equal("127.0.0.2 " & PortDistant & " " & F.numConfigurationPortLocal.Value, String.Join(" ", F.ipAdresse.Value, F.numPortDestination.Value, F.numPortLocal.Value))
        End Sub)
    End Sub

    <Fact>
    Public Sub Recherche_AucunPuisLeDecodeurQuiSertAConnecter()
        ' Params is the address the search covers, as in ReglagesIp.
        AvecFormMain(New Parametres With {.Langue = "fr", .Params = "127.0.0.1"}, Sub(F)
            Dim Textes As New List(Of String)
            Using Repondre(Textes)
                F.btRechercher.PerformClick()
                ' The form is disabled while the search runs, so this is checked right after the
                ' click.
                Assert.False(F.Enabled)
                Verifier(Function() F.Enabled AndAlso Textes.SequenceEqual({"0 décodeur(s) détecté(s)."}))
            End Using
            Using Decodeur As New DecodeurSimule
                F.btRechercher.PerformClick()
                Verifier(Function() F.Enabled)
                ' The decoder menu is not a field of the form, so it is found in
                ' ToolStripManager's private static list of weak references; Single fails unless
                ' exactly one ContextMenuStrip is visible.
                Dim Liste As ContextMenuStrip = CType(GetType(ToolStripManager).GetField("toolstrips", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing), List(Of WeakReference)).Select(Function(R) R.Target).OfType(Of ContextMenuStrip).Single(Function(M) M.Visible)
                Assert.Equal({"Sélectionner un décodeur", "127.0.0.1:" & Decodeur.Port & " (02-00-00-00-20-08)"}, Liste.Items.Cast(Of ToolStripItem).Select(Function(I) I.Text))
                Liste.Items(1).PerformClick()
                Assert.Equal("True 127.0.0.1 " & Decodeur.Port & " 2010", String.Join(" ", F.rbAdresseIp.Checked, F.ipAdresse.Value, F.numPortDestination.Value, F.numPortLocal.Value))
                Verifier(Connecter(F))
            End Using
        End Sub)
    End Sub

End Class
