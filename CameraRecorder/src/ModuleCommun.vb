Module ModuleCommun

    ''' <summary>
    ''' Name of the licence dongle; only a dongle check sets it, so without one it stays Nothing.
    ''' </summary>
    Friend NomDongle As String

    Friend Sub AppliquerModele(ByVal frm As Form)
        frm.BackgroundImage = Nothing
    End Sub
    Friend Function LireNomDongle() As String
        ' In VB a Nothing name equals "", so it also gets the demo label.
        If (NomDongle <> "") Then
            Return NomDongle
        Else
            Return My.Resources.lang.VersionDemonstration
        End If
    End Function

End Module
