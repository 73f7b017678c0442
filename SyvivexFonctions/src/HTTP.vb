''' <summary>
''' HTTP transfer helper. FormMain only holds one (its Etat field) and names its result type in a
''' delegate, so this holds just that much.
''' </summary>
Public Class HTTP
    Private _Asynchrone As Boolean

    Public Sub New(ByVal Asynchrone As Boolean)
        _Asynchrone = Asynchrone
    End Sub

    ''' <summary>
    ''' The result of a transfer, given to the handlers of its end.
    ''' </summary>
    Public Class ResultatEventArgs
        Inherits EventArgs
    End Class

End Class
