<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_IA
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
        Me.ToolStrip_Menu_DWG = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ouvrir_un_fichier_IA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_nouvea_fichier_IA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_save_fichier_IA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_save_AS_fichier_IA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_coller_script = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_copier_donners_pour_discuter_gpt = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Fonctions_disponible = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Executer_SCRIPT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_verifier = New System.Windows.Forms.ToolStripButton()
        Me.RichTextBox_chatgpt = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip_Menu_DWG.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip_Menu_DWG
        '
        Me.ToolStrip_Menu_DWG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton_ouvrir_un_fichier_IA, Me.ToolStripButton_nouvea_fichier_IA, Me.ToolStripButton_save_fichier_IA, Me.ToolStripButton_save_AS_fichier_IA})
        Me.ToolStrip_Menu_DWG.Name = "ToolStrip_Menu_DWG"
        Me.ToolStrip_Menu_DWG.TabIndex = 1
        Me.ToolStrip_Menu_DWG.Text = "ToolStrip2"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripButton2, Me.ToolStripButton_coller_script, Me.ToolStripButton_copier_donners_pour_discuter_gpt, Me.ToolStripButton_Fonctions_disponible})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Executer_SCRIPT, Me.ToolStripButton_verifier})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "Fichier : "
        '
        'ToolStripButton_ouvrir_un_fichier_IA
        '
        Me.ToolStripButton_ouvrir_un_fichier_IA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_ouvrir_un_fichier_IA.Name = "ToolStripButton_ouvrir_un_fichier_IA"
        Me.ToolStripButton_ouvrir_un_fichier_IA.Text = "Ouvrir fichier IA"
        '
        'ToolStripButton_nouvea_fichier_IA
        '
        Me.ToolStripButton_nouvea_fichier_IA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_nouvea_fichier_IA.Name = "ToolStripButton_nouvea_fichier_IA"
        Me.ToolStripButton_nouvea_fichier_IA.Text = "Nouveau Fichier IA"
        '
        'ToolStripButton_save_fichier_IA
        '
        Me.ToolStripButton_save_fichier_IA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_save_fichier_IA.Name = "ToolStripButton_save_fichier_IA"
        Me.ToolStripButton_save_fichier_IA.Text = "Enregistrer"
        '
        'ToolStripButton_save_AS_fichier_IA
        '
        Me.ToolStripButton_save_AS_fichier_IA.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_save_AS_fichier_IA.Name = "ToolStripButton_save_AS_fichier_IA"
        Me.ToolStripButton_save_AS_fichier_IA.Text = "Enregistrer Sous"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "ChatGPT : "
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Text = "Ouvrir l'assistant"
        '
        'ToolStripButton_coller_script
        '
        Me.ToolStripButton_coller_script.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_coller_script.Name = "ToolStripButton_coller_script"
        Me.ToolStripButton_coller_script.Text = "Coller Script"
        '
        'ToolStripButton_copier_donners_pour_discuter_gpt
        '
        Me.ToolStripButton_copier_donners_pour_discuter_gpt.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_copier_donners_pour_discuter_gpt.Name = "ToolStripButton_copier_donners_pour_discuter_gpt"
        Me.ToolStripButton_copier_donners_pour_discuter_gpt.Text = "Copier vos données DWG pour discuter avec l'IA"
        '
        'ToolStripButton_Fonctions_disponible
        '
        Me.ToolStripButton_Fonctions_disponible.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Fonctions_disponible.Name = "ToolStripButton_Fonctions_disponible"
        Me.ToolStripButton_Fonctions_disponible.Text = "Les fonctions disponibles"
        '
        'ToolStripButton_Executer_SCRIPT
        '
        Me.ToolStripButton_Executer_SCRIPT.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Executer_SCRIPT.Name = "ToolStripButton_Executer_SCRIPT"
        Me.ToolStripButton_Executer_SCRIPT.Text = "Executer"
        '
        'ToolStripButton_verifier
        '
        Me.ToolStripButton_verifier.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_verifier.Name = "ToolStripButton_verifier"
        Me.ToolStripButton_verifier.Text = "Vérifier"
        '
        'RichTextBox_chatgpt
        '
        Me.RichTextBox_chatgpt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_chatgpt.Location = New System.Drawing.Point(12, 87)
        Me.RichTextBox_chatgpt.Name = "RichTextBox_chatgpt"
        Me.RichTextBox_chatgpt.Size = New System.Drawing.Size(736, 361)
        Me.RichTextBox_chatgpt.TabIndex = 4
        Me.RichTextBox_chatgpt.Text = ""
        '
        'Form_IA
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 460)
        Me.Controls.Add(Me.RichTextBox_chatgpt)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ToolStrip_Menu_DWG)
        Me.Name = "Form_IA"
        Me.Text = "IA"
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip_Menu_DWG.ResumeLayout(False)
        Me.ToolStrip_Menu_DWG.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip_Menu_DWG As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ouvrir_un_fichier_IA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_nouvea_fichier_IA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_save_fichier_IA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_save_AS_fichier_IA As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_coller_script As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_copier_donners_pour_discuter_gpt As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Fonctions_disponible As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Executer_SCRIPT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_verifier As System.Windows.Forms.ToolStripButton
    Friend WithEvents RichTextBox_chatgpt As System.Windows.Forms.RichTextBox
End Class
