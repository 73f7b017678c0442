''' <summary>
''' A text box where an IPv4 address is typed, as "192.168.0.10" or "192 . 168 . 000 . 010".
''' Value is the last valid address typed or set; ValueChanged is raised each time it changes.
''' </summary>
Public Class IpAddressControl
    Inherits System.Windows.Forms.TextBox

    Private _Value As System.Net.IPAddress = System.Net.IPAddress.Any

    Public Event ValueChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Control's DoubleBuffered, made public so that the designer can set it.
    ''' </summary>
    Public Shadows Property DoubleBuffered As Boolean
        Get
            Return MyBase.DoubleBuffered
        End Get
        Set(value As Boolean)
            MyBase.DoubleBuffered = value
        End Set
    End Property

    ''' <summary>
    ''' Set by the designer (always False); the arrow keys just move the caret.
    ''' </summary>
    Public Property InterceptArrowKeys As Boolean

    ''' <summary>
    ''' Setting it shows the address (which raises ValueChanged if it differs).
    ''' </summary>
    Public Property Value As System.Net.IPAddress
        Get
            Return _Value
        End Get
        Set(value As System.Net.IPAddress)
            Text = value.ToString
        End Set
    End Property

    ''' <summary>
    ''' Four numbers 0 to 255 separated by dots, spaces ignored; leading zeros are decimal (010 is 10),
    ''' unlike IPAddress.Parse. Nothing when the text is not such an address.
    ''' </summary>
    Private Shared Function Analyser(ByVal Texte As String) As System.Net.IPAddress
        Dim Parties() As String = Texte.Replace(" ", "").Split("."c)
        Dim Octets(3) As Byte
        If Parties.Length <> 4 Then Return Nothing
        For I As Integer = 0 To 3
            If Parties(I).Length = 0 OrElse Parties(I).Length > 3 OrElse Not Byte.TryParse(Parties(I), Globalization.NumberStyles.None, Nothing, Octets(I)) Then Return Nothing
        Next
        Return New System.Net.IPAddress(Octets)
    End Function

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Dim Adresse As System.Net.IPAddress = Analyser(Text)
        If Adresse IsNot Nothing AndAlso Not Adresse.Equals(_Value) Then
            _Value = Adresse
            RaiseEvent ValueChanged(Me, EventArgs.Empty)
        End If
    End Sub

    ''' <summary>
    ''' Only digits, dots, spaces and editing keys can be typed.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
        If Not (Char.IsDigit(e.KeyChar) OrElse e.KeyChar = "."c OrElse e.KeyChar = " "c OrElse Char.IsControl(e.KeyChar)) Then e.Handled = True
        MyBase.OnKeyPress(e)
    End Sub

    ''' <summary>
    ''' Leaving with an incomplete address shows Value again, so that what is seen is what is used.
    ''' </summary>
    Protected Overrides Sub OnLeave(e As EventArgs)
        If Analyser(Text) Is Nothing Then Text = _Value.ToString
        MyBase.OnLeave(e)
    End Sub
End Class
