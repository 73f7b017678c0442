''' <summary>
''' A menu colour table in which checked buttons reuse the pressed-button gradient colours, with
''' every other colour left as ProfessionalColorTable defines it.
''' </summary>
Public Class CouleurMenu
    Inherits ProfessionalColorTable

    Public Sub New()
        MyBase.New()
    End Sub

    Public Overrides ReadOnly Property ButtonCheckedGradientBegin() As System.Drawing.Color
        Get
            Return MyBase.ButtonPressedGradientBegin
        End Get
    End Property
    Public Overrides ReadOnly Property ButtonCheckedGradientEnd() As System.Drawing.Color
        Get
            Return MyBase.ButtonPressedGradientEnd
        End Get
    End Property
End Class
