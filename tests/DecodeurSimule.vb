Imports System.Net.Sockets

''' <summary>
''' The decoder stand-in of stubs/, started for a test on a free data port in a folder of its own,
''' and stopped after it. Its console lines are kept in Sortie.
''' </summary>
Public Class DecodeurSimule
    Implements IDisposable
    Public ReadOnly Port As Integer = PortLibre()
    Public ReadOnly Repertoire As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
    Public ReadOnly Sortie As New Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly _Processus As Process

    Public Sub New(ParamArray Options() As String)
        Dim Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "stubs", "DecodeurSimule", "bin", "Debug", "net48", "DecodeurSimule.exe")
        Dim Pret As New Threading.ManualResetEvent(False)
        IO.Directory.CreateDirectory(Repertoire)
        _Processus = New Process With {.StartInfo = New ProcessStartInfo("mono", """" & IO.Path.GetFullPath(Exe) & """ --port " & Port & " " & String.Join(" ", Options)) With {.UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = Repertoire}}
        AddHandler _Processus.OutputDataReceived, Sub(s, e)
                                                      If e.Data IsNot Nothing Then Sortie.Enqueue(e.Data)
                                                      Pret.Set()
                                                  End Sub
        _Processus.Start()
        _Processus.BeginOutputReadLine()
        Assert.True(Pret.WaitOne(20000), "the decoder stand-in did not start")
    End Sub

    Public Shared Function PortLibre() As Integer
        Using Client As New UdpClient(0)
            Return CType(Client.Client.LocalEndPoint, Net.IPEndPoint).Port
        End Using
    End Function

    ''' <summary>
    ''' Waits until the condition holds, at most Delai milliseconds, letting a form's events run.
    ''' </summary>
    Public Shared Function Attendre(ByVal Condition As Func(Of Boolean), Optional ByVal Delai As Integer = 5000) As Boolean
        Dim Fin As Date = Date.Now.AddMilliseconds(Delai)
        Do Until Condition()
            If Date.Now > Fin Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not _Processus.HasExited Then _Processus.Kill()
        _Processus.WaitForExit()
    End Sub
End Class
