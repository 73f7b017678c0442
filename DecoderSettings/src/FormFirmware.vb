''' <summary>
''' Lets the user pick a .bin file and send it as a firmware update through the Chronometre object
''' shared with FormMain, showing progress and the outcome. Progress and completion arrive as
''' Chronometre events, which may come from another thread and are passed to the UI thread with
''' BeginInvoke. The _Envoi flag records whether a send is under way: it turns the OK button into a
''' cancel button and stops the form from closing. When the form closes outside a send, it drops its
''' reference to the shared object so its handlers stop firing.
''' </summary>
Public Class FormFirmware

    ''' <summary>
    ''' True only between a send starting without error and either a cancel or the completion event.
    ''' </summary>
    Private _Envoi As Boolean

#Region " Déclaration "
    Friend WithEvents Chronometre As Syvivex.Chronometre.Systeme
#End Region

#Region " Chronometre Evènements "
    Public Delegate Sub DelegateMiseAJourProgression(ByVal Sender As Object, ByVal e As Syvivex.Chronometre.EventArgsMiseAJourProgression)
    Public Delegate Sub DelegateMiseAJourTerminee(ByVal Sender As Object, ByVal e As Syvivex.Chronometre.EventArgsMiseAJourTerminee)
#End Region


    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        AfficherTexteCulture()
        _Envoi = False

        ' Assigning to the WithEvents field hooks this form's Handles clauses onto FormMain's
        ' connection, so no second connection is opened.
        Me.Chronometre = FormMain.Chronometre
    End Sub

    Private Sub AfficherTexteCulture()
        Me.Text = My.Resources.lang.MiseJourDecodeur
        Me.lblAide.Text = "1. " & My.Resources.lang.MsgAide & vbNewLine & _
                          "2. " & My.Resources.lang.MsgAide2 & vbNewLine & _
                          "3. " & My.Resources.lang.MsgAide3
        Me.lblFichierDecodeur.Text = My.Resources.lang.FichierDecodeur & " :"
        Me.btOK.Text = My.Resources.lang.OK
        Me.btFermer.Text = My.Resources.lang.Fermer
        Me.OpenFileDialog.Filter = My.Resources.lang.FichiersBinaire & " (*.bin)|*.bin"
    End Sub

    Private Sub btFichierDecodeur_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btFichierDecodeur.Click
        If (Me.OpenFileDialog.ShowDialog() = DialogResult.OK) Then
            Me.txtFichierDecodeur.Text = Me.OpenFileDialog.FileName
        End If
    End Sub

    Private Sub Chronometre_MiseAJourProgression(ByVal Sender As Object, ByVal e As Syvivex.Chronometre.EventArgsMiseAJourProgression) Handles Chronometre.MiseAJourProgression
        Try
            If (Me.InvokeRequired) Then
                ' Queues this same method on the UI thread with the same arguments, where
                ' InvokeRequired is False and the else branch runs.
                Me.BeginInvoke(New DelegateMiseAJourProgression(AddressOf Chronometre_MiseAJourProgression), Sender, e)
            Else
                ' A marquee bar ignores Value, so blocks are restored before the percentage is
                ' shown.
                If (Me.pbMiseJourDecodeur.Style = ProgressBarStyle.Marquee) Then
                    pbMiseJourDecodeur.Style = ProgressBarStyle.Blocks
                End If
                pbMiseJourDecodeur.Value = e.Progression
                ' Once the transfer reaches 100 on an Ethernet connection, the bar goes back to
                ' marquee until MiseAJourTerminee arrives.
                If (e.Progression = 100 AndAlso Me.Chronometre.EstConnexionEthernet) Then
                    pbMiseJourDecodeur.Style = ProgressBarStyle.Marquee
                End If
            End If
        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try
    End Sub

    Private Sub Chronometre_MiseAJourTerminee(ByVal Sender As Object, ByVal e As Syvivex.Chronometre.EventArgsMiseAJourTerminee) Handles Chronometre.MiseAJourTerminee
        Try
            ' BeginInvoke needs a window handle, so a completion event that arrives when the form
            ' has no handle is ignored.
            If (Me.IsHandleCreated) Then
                If (Me.InvokeRequired) Then
                    Me.BeginInvoke(New DelegateMiseAJourTerminee(AddressOf Chronometre_MiseAJourTerminee), Sender, e)
                Else
                    pbMiseJourDecodeur.Visible = False
                    ' Clearing the flag lets the form close again and makes the next OK click
                    ' start a new send.
                    _Envoi = False
                    btOK.Text = My.Resources.lang.OK
                    btOK.Enabled = True
                    btFermer.Enabled = True
                    If (e.Succes) Then
                        MessageBox.Show(My.Resources.lang.MsgMiseJourSucces & vbNewLine & vbNewLine & My.Resources.lang.MsgTerminerProcedure, My.Resources.lang.Information, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show(My.Resources.lang.MsgMiseJourEchec, My.Resources.lang.Erreur, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            End If
        Catch ex As Exception
            FormMain.EcrireException(ex, False)
        End Try
    End Sub

    Private Sub btOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btOK.Click
        pbMiseJourDecodeur.Visible = True
        pbMiseJourDecodeur.Value = 0
        ' OK does double duty: it starts a send when none is running and cancels the current one
        ' otherwise.
        If (Not _Envoi) Then
            ' With no file chosen, the file dialog opens first.
            If (txtFichierDecodeur.Text = "") Then
                btFichierDecodeur.PerformClick()
            End If
            If (Me.Chronometre.Connexion = Syvivex.Chronometre.Systeme.EnumConnexion.PortCom) Then
                Try
                    ' Both buttons stay disabled while the send is starting. If starting it
                    ' throws, the catch re-enables them and _Envoi stays False.
                    btOK.Enabled = False
                    btFermer.Enabled = False
                    Chronometre.MiseAJourFirmware(txtFichierDecodeur.Text)
                    ' Set only after MiseAJourFirmware returns without throwing.
                    _Envoi = True
                    ' While sending, OK becomes the cancel of the send.
                    btOK.Text = My.Resources.lang.Annuler
                    btOK.Enabled = True
                    If (Me.Chronometre.EstConnexionEthernet) Then
                        pbMiseJourDecodeur.Style = ProgressBarStyle.Marquee
                    End If
                Catch ex As Exception
                    btOK.Enabled = True
                    btFermer.Enabled = True
                    MessageBox.Show(ex.Message)
                End Try
            End If
        Else
            ' Fermer stays disabled after a cancel until MiseAJourTerminee re-enables it.
            Me.Chronometre.AnnulerMiseAJourFirmware()
            Me.btOK.Text = My.Resources.lang.OK
            _Envoi = False
        End If
    End Sub

    Private Sub FormFirmware_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (_Envoi) Then
            ' Closing is refused while a send is in progress.
            e.Cancel = True
        Else
            ' The decoder outlives this form, so the form lets go of its events when it closes.
            Me.Chronometre = Nothing
        End If
    End Sub
End Class
