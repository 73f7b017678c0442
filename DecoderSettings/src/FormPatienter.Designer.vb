<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormPatienter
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
        Me.components = New System.ComponentModel.Container()
        Me.pbPatienter = New System.Windows.Forms.ProgressBar()
        Me.lblPatienter = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'pbPatienter
        '
        Me.pbPatienter.Location = New System.Drawing.Point(12, 59)
        Me.pbPatienter.Name = "pbPatienter"
        Me.pbPatienter.Size = New System.Drawing.Size(262, 19)
        Me.pbPatienter.TabIndex = 7
        '
        'lblPatienter
        '
        Me.lblPatienter.Location = New System.Drawing.Point(12, 9)
        Me.lblPatienter.Name = "lblPatienter"
        Me.lblPatienter.Size = New System.Drawing.Size(262, 47)
        Me.lblPatienter.TabIndex = 8
        Me.lblPatienter.Text = "lblPatienter"
        Me.lblPatienter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 250
        '
        'FormPatienter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(286, 91)
        Me.Controls.Add(Me.lblPatienter)
        Me.Controls.Add(Me.pbPatienter)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormPatienter"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "FormPatienter"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbPatienter As System.Windows.Forms.ProgressBar
    Friend WithEvents lblPatienter As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
