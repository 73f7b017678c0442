''' <summary>
''' A text box with the properties that the forms' designers set. The program only uses it as a
''' read-only log, with the digits-only input and the information text off, so these are kept as
''' they are set and nothing more.
''' </summary>
Public Class TextBox
    Inherits System.Windows.Forms.TextBox

    Public Property ActiverSaisieNumerique As Boolean
    Public Property ActiverTexteInformation As Boolean
    Public Property CouleurTexteInformation As Color
    Public Property TexteInformation As String

    Public Property CouleurTexte As Color
        Get
            Return ForeColor
        End Get
        Set(value As Color)
            ForeColor = value
        End Set
    End Property
End Class
