Namespace My

    ''' <summary>
    ''' Start of the program: MyType WindowsForms writes Sub Main, and the main window is FormMain's
    ''' default instance, the one that FormFirmware reaches as FormMain.
    ''' </summary>
    Partial Friend Class MyApplication

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.DecoderSettings.FormMain
        End Sub

    End Class

End Namespace
