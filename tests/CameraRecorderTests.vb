''' <summary>
''' CameraRecorder's CouleurMenu and ModuleCommun. They need DISPLAY.
''' </summary>
Public Class CameraRecorderTests

    ''' <summary>
    ''' A checked button, drawn by a professional renderer with CouleurMenu, shows the pressed
    ''' gradient of the base table, not its checked one.
    ''' </summary>
    <Fact>
    Public Sub CouleurMenu_BoutonCocheDessineEnfonce()
        Dim Base As New ProfessionalColorTable
        Assert.NotEqual(Base.ButtonCheckedGradientBegin.ToArgb(), Base.ButtonPressedGradientBegin.ToArgb())
        Using Barre As New ToolStrip With {.Renderer = New ToolStripProfessionalRenderer(New CameraRecorder.CouleurMenu)}, Bouton As New ToolStripButton("Bouton") With {.Checked = True, .AutoSize = False, .Size = New Size(60, 40)}, Dessin As New Bitmap(60, 40), Graphique As Graphics = Graphics.FromImage(Dessin)
            Barre.Items.Add(Bouton)
            Barre.Renderer.DrawButtonBackground(New ToolStripItemRenderEventArgs(Graphique, Bouton))
            Assert.Equal(Base.ButtonPressedGradientBegin.ToArgb(), Dessin.GetPixel(30, 1).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub ModuleCommun_LibelleDemonstrationEtModele()
        ' No dongle: the label of the lang resource.
        Assert.Equal("Version de démonstration", CameraRecorder.ModuleCommun.LireNomDongle())

        Using frm As New Form With {.BackgroundImage = New Bitmap(4, 4)}
            CameraRecorder.ModuleCommun.AppliquerModele(frm)
            Assert.Null(frm.BackgroundImage)
        End Using
    End Sub

End Class
