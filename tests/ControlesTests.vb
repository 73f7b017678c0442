Imports Syvivex.Controles

Public Class ControlesTests

    ''' <summary>
    ''' Typed text becomes Value with one ValueChanged per change; an unfinished address or the same
    ''' address again changes nothing; the designer's "000 . 000 . 000 . 000" gives 0.0.0.0.
    ''' </summary>
    <Fact>
    Public Sub IpAddressControl_TexteTape_DonneValueEtUnSeulValueChanged()
        Dim Ip As New IpAddressControl()
        Dim Nb As Integer = 0
        AddHandler Ip.ValueChanged, Sub(sender, e) Nb += 1
        Ip.Text = "192 . 168 . 000 . 010"
        Assert.Equal("192.168.0.10", Ip.Value.ToString)
        Assert.Equal(1, Nb)
        Ip.Text = "192.168.0."
        Ip.Text = "192.168.0.10"
        Assert.Equal(1, Nb)
        Ip.Text = "000 . 000 . 000 . 000"
        Assert.Equal("0.0.0.0", Ip.Value.ToString)
        Assert.Equal(2, Nb)
    End Sub
End Class
