<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Discuter_avec_CHATGPT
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_nouveau_fichier = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ouvrir_fichier_DWG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_SAve = New System.Windows.Forms.ToolStripButton()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button_ajouter_fichier = New System.Windows.Forms.Button()
        Me.Button_Executer = New System.Windows.Forms.Button()
        Me.Button_creer_plugins = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_nouveau_fichier, Me.ToolStripButton_ouvrir_fichier_DWG, Me.ToolStripButton_SAve})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton_nouveau_fichier
        '
        Me.ToolStripButton_nouveau_fichier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_nouveau_fichier.Name = "ToolStripButton_nouveau_fichier"
        Me.ToolStripButton_nouveau_fichier.Text = "Nouveau"
        '
        'ToolStripButton_ouvrir_fichier_DWG
        '
        Me.ToolStripButton_ouvrir_fichier_DWG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_ouvrir_fichier_DWG.Name = "ToolStripButton_ouvrir_fichier_DWG"
        Me.ToolStripButton_ouvrir_fichier_DWG.Text = "Ouvrir"
        '
        'ToolStripButton_SAve
        '
        Me.ToolStripButton_SAve.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_SAve.Name = "ToolStripButton_SAve"
        Me.ToolStripButton_SAve.Text = "Enregistrer"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 37)
        Me.Label5.Name = "Label5"
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Explications pour l'IA"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "1. Le contexte (qui / quoi)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 85)
        Me.Label2.Name = "Label2"
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "2. L’objectif (ce que tu veux)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 109)
        Me.Label3.Name = "Label3"
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "3. Les contraintes (règles à respecter)"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 133)
        Me.Label7.Name = "Label7"
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "4. Les données DWG"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 157)
        Me.Label4.Name = "Label4"
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "5. L’exemple"
        '
        'Button_ajouter_fichier
        '
        Me.Button_ajouter_fichier.UseVisualStyleBackColor = True
        Me.Button_ajouter_fichier.Location = New System.Drawing.Point(12, 181)
        Me.Button_ajouter_fichier.Name = "Button_ajouter_fichier"
        Me.Button_ajouter_fichier.Size = New System.Drawing.Size(220, 23)
        Me.Button_ajouter_fichier.TabIndex = 8
        Me.Button_ajouter_fichier.Text = "Ajouter des fichiers exemples"
        '
        'Button_Executer
        '
        Me.Button_Executer.UseVisualStyleBackColor = True
        Me.Button_Executer.Location = New System.Drawing.Point(12, 210)
        Me.Button_Executer.Name = "Button_Executer"
        Me.Button_Executer.Size = New System.Drawing.Size(220, 23)
        Me.Button_Executer.TabIndex = 9
        Me.Button_Executer.Text = "Exécuter"
        '
        'Button_creer_plugins
        '
        Me.Button_creer_plugins.UseVisualStyleBackColor = True
        Me.Button_creer_plugins.Location = New System.Drawing.Point(12, 239)
        Me.Button_creer_plugins.Name = "Button_creer_plugins"
        Me.Button_creer_plugins.Size = New System.Drawing.Size(220, 23)
        Me.Button_creer_plugins.TabIndex = 10
        Me.Button_creer_plugins.Text = "Créer un plugin"
        '
        'Form_Discuter_avec_CHATGPT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 520)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Button_ajouter_fichier)
        Me.Controls.Add(Me.Button_Executer)
        Me.Controls.Add(Me.Button_creer_plugins)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form_Discuter_avec_CHATGPT"
        Me.Text = "Discuter de vos DWG avec ChatGPT"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_nouveau_fichier As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ouvrir_fichier_DWG As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_SAve As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button_ajouter_fichier As System.Windows.Forms.Button
    Friend WithEvents Button_Executer As System.Windows.Forms.Button
    Friend WithEvents Button_creer_plugins As System.Windows.Forms.Button
End Class
