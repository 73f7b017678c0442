<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormFirmware
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btFermer = New System.Windows.Forms.Button()
        Me.txtFichierDecodeur = New System.Windows.Forms.TextBox()
        Me.lblFichierDecodeur = New System.Windows.Forms.Label()
        Me.pbMiseJourDecodeur = New System.Windows.Forms.ProgressBar()
        Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.btFichierDecodeur = New System.Windows.Forms.Button()
        Me.lblAide = New Syvivex.Controles.Label()
        Me.SuspendLayout()
        '
        'btOK
        '
        Me.btOK.Location = New System.Drawing.Point(351, 186)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(75, 23)
        Me.btOK.TabIndex = 1
        Me.btOK.Text = "btOK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btFermer
        '
        Me.btFermer.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btFermer.Location = New System.Drawing.Point(432, 186)
        Me.btFermer.Name = "btFermer"
        Me.btFermer.Size = New System.Drawing.Size(75, 23)
        Me.btFermer.TabIndex = 2
        Me.btFermer.Text = "btFermer"
        Me.btFermer.UseVisualStyleBackColor = True
        '
        'txtFichierDecodeur
        '
        Me.txtFichierDecodeur.Location = New System.Drawing.Point(12, 106)
        Me.txtFichierDecodeur.Name = "txtFichierDecodeur"
        Me.txtFichierDecodeur.ReadOnly = True
        Me.txtFichierDecodeur.Size = New System.Drawing.Size(457, 20)
        Me.txtFichierDecodeur.TabIndex = 4
        '
        'lblFichierDecodeur
        '
        Me.lblFichierDecodeur.AutoSize = True
        Me.lblFichierDecodeur.Location = New System.Drawing.Point(12, 90)
        Me.lblFichierDecodeur.Name = "lblFichierDecodeur"
        Me.lblFichierDecodeur.Size = New System.Drawing.Size(95, 13)
        Me.lblFichierDecodeur.TabIndex = 3
        Me.lblFichierDecodeur.Text = "lblFichierDecodeur"
        '
        'pbMiseJourDecodeur
        '
        Me.pbMiseJourDecodeur.Location = New System.Drawing.Point(12, 142)
        Me.pbMiseJourDecodeur.Name = "pbMiseJourDecodeur"
        Me.pbMiseJourDecodeur.Size = New System.Drawing.Size(495, 19)
        Me.pbMiseJourDecodeur.TabIndex = 1
        Me.pbMiseJourDecodeur.Visible = False
        '
        'OpenFileDialog
        '
        Me.OpenFileDialog.RestoreDirectory = True
        '
        'BackgroundWorker
        '
        Me.BackgroundWorker.WorkerReportsProgress = True
        Me.BackgroundWorker.WorkerSupportsCancellation = True
        '
        'btFichierDecodeur
        '
        Me.btFichierDecodeur.Image = My.Resources.Resources.Dossier16x16
        Me.btFichierDecodeur.Location = New System.Drawing.Point(475, 104)
        Me.btFichierDecodeur.Name = "btFichierDecodeur"
        Me.btFichierDecodeur.Size = New System.Drawing.Size(32, 23)
        Me.btFichierDecodeur.TabIndex = 2
        Me.btFichierDecodeur.UseVisualStyleBackColor = True
        '
        'lblAide
        '
        Me.lblAide.AppliquerDegrade = False
        Me.lblAide.Couleur1 = System.Drawing.Color.Gainsboro
        Me.lblAide.Couleur2 = System.Drawing.Color.Silver
        Me.lblAide.Degrade = System.Drawing.Drawing2D.LinearGradientMode.Vertical
        Me.lblAide.DoubleBuffered = False
        Me.lblAide.ForeColor = System.Drawing.Color.DodgerBlue
        Me.lblAide.Image = My.Resources.Resources.Information24x24
        Me.lblAide.ImageAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblAide.Location = New System.Drawing.Point(12, 9)
        Me.lblAide.Name = "lblAide"
        Me.lblAide.Size = New System.Drawing.Size(495, 81)
        Me.lblAide.TabIndex = 0
        Me.lblAide.Text = "lblAide"
        Me.lblAide.UtiliserGDI = True
        '
        'FormFirmware
        '
        Me.AcceptButton = Me.btOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btFermer
        Me.ClientSize = New System.Drawing.Size(516, 221)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAide)
        Me.Controls.Add(Me.btFichierDecodeur)
        Me.Controls.Add(Me.pbMiseJourDecodeur)
        Me.Controls.Add(Me.txtFichierDecodeur)
        Me.Controls.Add(Me.lblFichierDecodeur)
        Me.Controls.Add(Me.btFermer)
        Me.Controls.Add(Me.btOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormFirmware"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormUpdateDecodeur"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btOK As Button
    Friend WithEvents btFermer As Button
    Friend WithEvents btFichierDecodeur As Button
    Friend WithEvents txtFichierDecodeur As TextBox
    Friend WithEvents lblFichierDecodeur As Label
    Friend WithEvents pbMiseJourDecodeur As ProgressBar
    Friend WithEvents OpenFileDialog As OpenFileDialog
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblAide As Syvivex.Controles.Label
End Class
