''' <summary>
''' A text box that can accept digits only, and show an information text while it is empty.
''' </summary>
Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    Private WithEvents lblInformation As New System.Windows.Forms.Label With {.AutoSize = True, .Location = New Point(1, 1), .Visible = False}
    Private _ActiverTexteInformation As Boolean

    Public Sub New()
        Controls.Add(lblInformation)
    End Sub

    ''' <summary>
    ''' True: only digits (and editing keys) can be typed.
    ''' </summary>
    Public Property ActiverSaisieNumerique As Boolean

    ''' <summary>
    ''' True: TexteInformation shows in CouleurTexteInformation while the box is empty.
    ''' </summary>
    Public Property ActiverTexteInformation As Boolean
        Get
            Return _ActiverTexteInformation
        End Get
        Set(value As Boolean)
            _ActiverTexteInformation = value
            lblInformation.Visible = value AndAlso TextLength = 0
        End Set
    End Property

    Public Property CouleurTexte As Color
        Get
            Return ForeColor
        End Get
        Set(value As Color)
            ForeColor = value
        End Set
    End Property

    Public Property CouleurTexteInformation As Color
        Get
            Return lblInformation.ForeColor
        End Get
        Set(value As Color)
            lblInformation.ForeColor = value
        End Set
    End Property

    Public Property TexteInformation As String
        Get
            Return lblInformation.Text
        End Get
        Set(value As String)
            lblInformation.Text = value
        End Set
    End Property

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        lblInformation.Visible = _ActiverTexteInformation AndAlso TextLength = 0
    End Sub

    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        If ActiverSaisieNumerique AndAlso Not (Char.IsDigit(e.KeyChar) OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' A click on the information text goes to the box.
    ''' </summary>
    Private Sub lblInformation_Click(sender As Object, e As EventArgs) Handles lblInformation.Click
        Focus()
    End Sub
End Class
