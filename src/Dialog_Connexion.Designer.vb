<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Dialog_Connexion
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_Clé_logiciel = New System.Windows.Forms.Label()
        Me.Button_copier = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadioButton_FR = New System.Windows.Forms.RadioButton()
        Me.RadioButton_EN = New System.Windows.Forms.RadioButton()
        Me.Button_DEMO = New System.Windows.Forms.Button()
        Me.Button_demande_de_prix = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 12)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "V2"
        '
        'Button2
        '
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Location = New System.Drawing.Point(12, 36)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(220, 23)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Adresse mail :"
        '
        'Label_Clé_logiciel
        '
        Me.Label_Clé_logiciel.AutoSize = True
        Me.Label_Clé_logiciel.Location = New System.Drawing.Point(12, 89)
        Me.Label_Clé_logiciel.Name = "Label_Clé_logiciel"
        Me.Label_Clé_logiciel.TabIndex = 4
        Me.Label_Clé_logiciel.Text = "Clé Logiciel :"
        '
        'Button_copier
        '
        Me.Button_copier.UseVisualStyleBackColor = True
        Me.Button_copier.Location = New System.Drawing.Point(12, 113)
        Me.Button_copier.Name = "Button_copier"
        Me.Button_copier.Size = New System.Drawing.Size(220, 23)
        Me.Button_copier.TabIndex = 5
        Me.Button_copier.Text = "Copier Clé"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 142)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Langue :"
        '
        'RadioButton_FR
        '
        Me.RadioButton_FR.AutoSize = True
        Me.RadioButton_FR.UseVisualStyleBackColor = True
        Me.RadioButton_FR.Location = New System.Drawing.Point(12, 166)
        Me.RadioButton_FR.Name = "RadioButton_FR"
        Me.RadioButton_FR.TabIndex = 7
        Me.RadioButton_FR.Text = "Francais"
        '
        'RadioButton_EN
        '
        Me.RadioButton_EN.AutoSize = True
        Me.RadioButton_EN.UseVisualStyleBackColor = True
        Me.RadioButton_EN.Location = New System.Drawing.Point(12, 190)
        Me.RadioButton_EN.Name = "RadioButton_EN"
        Me.RadioButton_EN.TabIndex = 8
        Me.RadioButton_EN.Text = "Anglais"
        '
        'Button_DEMO
        '
        Me.Button_DEMO.UseVisualStyleBackColor = True
        Me.Button_DEMO.Location = New System.Drawing.Point(12, 214)
        Me.Button_DEMO.Name = "Button_DEMO"
        Me.Button_DEMO.Size = New System.Drawing.Size(220, 23)
        Me.Button_DEMO.TabIndex = 9
        Me.Button_DEMO.Text = "Ouvrir le logiciel"
        '
        'Button_demande_de_prix
        '
        Me.Button_demande_de_prix.UseVisualStyleBackColor = True
        Me.Button_demande_de_prix.Location = New System.Drawing.Point(12, 243)
        Me.Button_demande_de_prix.Name = "Button_demande_de_prix"
        Me.Button_demande_de_prix.Size = New System.Drawing.Size(220, 23)
        Me.Button_demande_de_prix.TabIndex = 10
        Me.Button_demande_de_prix.Text = "Demande de prix"
        '
        'Button3
        '
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Location = New System.Drawing.Point(12, 272)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(220, 23)
        Me.Button3.TabIndex = 11
        Me.Button3.Text = "Demande de prix"
        '
        'Dialog_Connexion
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 330)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label_Clé_logiciel)
        Me.Controls.Add(Me.Button_copier)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioButton_FR)
        Me.Controls.Add(Me.RadioButton_EN)
        Me.Controls.Add(Me.Button_DEMO)
        Me.Controls.Add(Me.Button_demande_de_prix)
        Me.Controls.Add(Me.Button3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Dialog_Connexion"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "DRANERO-AppliCAD"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label_Clé_logiciel As System.Windows.Forms.Label
    Friend WithEvents Button_copier As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadioButton_FR As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_EN As System.Windows.Forms.RadioButton
    Friend WithEvents Button_DEMO As System.Windows.Forms.Button
    Friend WithEvents Button_demande_de_prix As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
