''' <summary>
''' An item of a combo box bound with DataSource, ValueMember "Id" and DisplayMember "Valeur".
''' </summary>
Public Class IntItem
    Public Property Id As Integer
    Public Property Valeur As String

    Public Sub New(ByVal Id As Integer, ByVal Valeur As String)
        Me.Id = Id
        Me.Valeur = Valeur
    End Sub
End Class
