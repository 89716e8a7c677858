<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Viewer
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
        Me.Panel_dessin = New Plugins_CAD_V2.Panel_Double_Tampon()
        Me.SuspendLayout()
        '
        'Panel_dessin
        '
        Me.Panel_dessin.BackColor = System.Drawing.Color.White
        Me.Panel_dessin.Cursor = System.Windows.Forms.Cursors.Cross
        Me.Panel_dessin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel_dessin.Location = New System.Drawing.Point(0, 0)
        Me.Panel_dessin.Name = "Panel_dessin"
        Me.Panel_dessin.Size = New System.Drawing.Size(784, 561)
        Me.Panel_dessin.TabIndex = 0
        Me.Panel_dessin.TabStop = True
        '
        'Form_Viewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 561)
        Me.Controls.Add(Me.Panel_dessin)
        Me.Name = "Form_Viewer"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Visionneuse DWG"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Panel_dessin As Plugins_CAD_V2.Panel_Double_Tampon
End Class
