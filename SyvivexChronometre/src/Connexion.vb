Imports System.Net
Imports System.Net.Sockets

Namespace Connexion

    ''' <summary>
    ''' A link to the decoder: bytes go out with Envoyer, and what arrives raises DonneesRecues, on a
    ''' thread of the link.
    ''' </summary>
    Public MustInherit Class Lien
        Public Event DonneesRecues(ByVal Octets() As Byte)

        Public MustOverride Sub Envoyer(ByVal Octets() As Byte)
        Public MustOverride Sub Fermer()

        Protected Sub Recevoir(ByVal Octets() As Byte)
            RaiseEvent DonneesRecues(Octets)
        End Sub
    End Class

    ''' <summary>
    ''' The decoder on a serial port.
    ''' </summary>
    Public Class SerialPort
        Inherits Lien
        Private WithEvents _Port As IO.Ports.SerialPort

        ''' <summary>
        ''' The serial ports of this computer, sorted by name when Trier is set.
        ''' </summary>
        Public Shared Function PortsDisponibles(ByVal Trier As Boolean) As String()
            Dim Ports() As String = IO.Ports.SerialPort.GetPortNames()
            If Trier Then Array.Sort(Ports)
            Return Ports
        End Function

        Public Sub New(ByVal Port As String, ByVal Vitesse As Integer)
            _Port = New IO.Ports.SerialPort(Port, Vitesse)
            _Port.Open()
        End Sub

        Private Sub _Port_DataReceived(ByVal sender As Object, ByVal e As IO.Ports.SerialDataReceivedEventArgs) Handles _Port.DataReceived
            Dim Octets(_Port.BytesToRead - 1) As Byte
            ReDim Preserve Octets(_Port.Read(Octets, 0, Octets.Length) - 1)
            Recevoir(Octets)
        End Sub

        Public Overrides Sub Envoyer(ByVal Octets() As Byte)
            _Port.Write(Octets, 0, Octets.Length)
        End Sub

        Public Overrides Sub Fermer()
            _Port.Close()
        End Sub
    End Class

    ''' <summary>
    ''' The decoder behind its Ethernet module, over UDP: sent to AdresseIP:PortDestination from
    ''' AdresseIPLocale:PortLocal (an empty address for every address of this computer), where its
    ''' answers arrive.
    ''' </summary>
    Public Class Udp
        Inherits Lien
        Private _Client As UdpClient
        Private _Destination As IPEndPoint

        Public Sub New(ByVal AdresseIP As String, ByVal PortDestination As Integer, ByVal AdresseIPLocale As String, ByVal PortLocal As Integer)
            _Destination = New IPEndPoint(IPAddress.Parse(AdresseIP), PortDestination)
            _Client = New UdpClient(New IPEndPoint(If(AdresseIPLocale = "", IPAddress.Any, IPAddress.Parse(AdresseIPLocale)), PortLocal))
            _Client.BeginReceive(AddressOf Recu, Nothing)
        End Sub

        Public ReadOnly Property Destination As IPEndPoint
            Get
                Return _Destination
            End Get
        End Property

        Private Sub Recu(ByVal ar As IAsyncResult)
            Dim Source As IPEndPoint = Nothing, Octets() As Byte
            Try
                Octets = _Client.EndReceive(ar, Source)
                Recevoir(Octets)
                _Client.BeginReceive(AddressOf Recu, Nothing)
            Catch ex As Exception
                ' The link was closed (Mono: a SocketException, .NET: ObjectDisposedException).
                Return
            End Try
        End Sub

        Public Overrides Sub Envoyer(ByVal Octets() As Byte)
            _Client.Send(Octets, Octets.Length, _Destination)
        End Sub

        Public Overrides Sub Fermer()
            _Client.Close()
        End Sub
    End Class

End Namespace
