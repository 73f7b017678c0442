''' <summary>
''' Shows a waiting dialog that steps through a list of durations in seconds and displays overall
''' progress across all of them. The constructor starts the first step at once. Each timer tick
''' computes the whole seconds elapsed in the current step. At the end of a step the dialog raises
''' TempsAttenteTermine and starts the next step, and it stops after the last one without closing
''' itself. For example, with durations 10 and 20 and 5 seconds into the second step, the bar shows
''' (10 + 5) / 30 * 100 = 50.
''' </summary>
Public Class FormPatienter
    ''' <summary>
    ''' Durée en secondes
    ''' </summary>
    Private _Durees() As Integer
    Private _DureeTotale As Integer
    ''' <summary>
    ''' Sum of the durations of the steps already finished, which the progress calculation adds to
    ''' the current step's seconds.
    ''' </summary>
    Private _NbSecondesTotales As Integer
    Private _Index As Integer
    ''' <summary>
    ''' Reset at the start of each step, so elapsed time is measured per step.
    ''' </summary>
    Private _DateHeureDebut As Date = Nothing

    Public Event TempsAttenteTermine(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New(ByVal ParamArray Durees() As Integer)
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        lblPatienter.Text = My.Resources.lang.MsgConfigurationEnCours & vbNewLine & My.Resources.lang.MsgConfigurationEnCours2
        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        _Durees = Durees
        _Index = 0
        _NbSecondesTotales = 0
        _DureeTotale = 0
        For i As Integer = 0 To _Durees.Length - 1
            _DureeTotale += _Durees(i)
        Next
        NouveauTempsAttente()
    End Sub

    Private Sub FormPatienter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If (Me.Owner IsNot Nothing) Then
            ' Centres the dialog over its owner; a dialog without an owner keeps its default
            ' position.
            Me.Location = New Point(CInt(Me.Owner.Location.X + Me.Owner.Width / 2 - Me.Width / 2), CInt(Me.Owner.Location.Y + Me.Owner.Height / 2 - Me.Height / 2))
        End If
    End Sub

    Private Sub NouveauTempsAttente()
        _DateHeureDebut = Date.Now
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim DureeEcoulee As TimeSpan = Date.Now.Subtract(_DateHeureDebut)
        Dim NbSecondes As Integer = CInt(Math.Floor(DureeEcoulee.TotalSeconds))
        ' Because the test is <=, a 10-second step ends on the first tick showing 11 whole
        ' seconds.
        If (NbSecondes <= _Durees(_Index)) Then
            pbPatienter.Value = CInt((_NbSecondesTotales + NbSecondes) / _DureeTotale * 100)
        Else
            Timer1.Stop()
            _NbSecondesTotales += _Durees(_Index)
            _Index += 1
            ' Raised once per step, after the timer has stopped and the index has moved on.
            RaiseEvent TempsAttenteTermine(Me, New EventArgs())
            If (_Index < _Durees.Length) Then
                NouveauTempsAttente()
            End If
        End If
    End Sub
End Class
