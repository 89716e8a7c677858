<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Nomenclature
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.EnregistrerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Nomenclature_UP = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Nomenclature_DOWN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_tailles_colonnes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton6 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripMenuItem_export_exel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton7 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.MasquerImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfficherImageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_actu_tableau = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_creer_image = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_additionner_att = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_nom_bloc = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.CopierToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollerToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RichTextBox_info_commande_2 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnregistrerToolStripButton, Me.ToolStripButton_Nomenclature_UP, Me.ToolStripButton_Nomenclature_DOWN, Me.ToolStripButton_tailles_colonnes, Me.ToolStripDropDownButton6, Me.ToolStripDropDownButton7, Me.ToolStripButton_actu_tableau, Me.ToolStripButton_creer_image, Me.ToolStripButton_additionner_att, Me.ToolStripButton_nom_bloc})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 1
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripLabel2, Me.ToolStripLabel3})
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.TabIndex = 2
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'EnregistrerToolStripButton
        '
        Me.EnregistrerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EnregistrerToolStripButton.Name = "EnregistrerToolStripButton"
        Me.EnregistrerToolStripButton.Text = "&Enregistrer"
        '
        'ToolStripButton_Nomenclature_UP
        '
        Me.ToolStripButton_Nomenclature_UP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Nomenclature_UP.Name = "ToolStripButton_Nomenclature_UP"
        Me.ToolStripButton_Nomenclature_UP.Text = "Up"
        '
        'ToolStripButton_Nomenclature_DOWN
        '
        Me.ToolStripButton_Nomenclature_DOWN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Nomenclature_DOWN.Name = "ToolStripButton_Nomenclature_DOWN"
        Me.ToolStripButton_Nomenclature_DOWN.Text = "Down"
        '
        'ToolStripButton_tailles_colonnes
        '
        Me.ToolStripButton_tailles_colonnes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_tailles_colonnes.Name = "ToolStripButton_tailles_colonnes"
        Me.ToolStripButton_tailles_colonnes.Text = "Tailles Col."
        '
        'ToolStripDropDownButton6
        '
        Me.ToolStripDropDownButton6.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_export_exel, Me.ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende, Me.ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature})
        Me.ToolStripDropDownButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton6.Name = "ToolStripDropDownButton6"
        Me.ToolStripDropDownButton6.Text = "Exporter/Importer"
        '
        'ToolStripMenuItem_export_exel
        '
        Me.ToolStripMenuItem_export_exel.Name = "ToolStripMenuItem_export_exel"
        Me.ToolStripMenuItem_export_exel.Text = "Exporter vers Document Excel"
        '
        'ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende
        '
        Me.ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende.Name = "ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende"
        Me.ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende.Text = "Créer fichier DWG Légende"
        '
        'ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature
        '
        Me.ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature.Name = "ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature"
        Me.ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature.Text = "Créer fichier DWG Nomenclature"
        '
        'ToolStripDropDownButton7
        '
        Me.ToolStripDropDownButton7.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MasquerImageToolStripMenuItem, Me.AfficherImageToolStripMenuItem})
        Me.ToolStripDropDownButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton7.Name = "ToolStripDropDownButton7"
        Me.ToolStripDropDownButton7.Text = "Création"
        '
        'MasquerImageToolStripMenuItem
        '
        Me.MasquerImageToolStripMenuItem.Name = "MasquerImageToolStripMenuItem"
        Me.MasquerImageToolStripMenuItem.Text = "Masquer image"
        '
        'AfficherImageToolStripMenuItem
        '
        Me.AfficherImageToolStripMenuItem.Name = "AfficherImageToolStripMenuItem"
        Me.AfficherImageToolStripMenuItem.Text = "Afficher image"
        '
        'ToolStripButton_actu_tableau
        '
        Me.ToolStripButton_actu_tableau.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_actu_tableau.Name = "ToolStripButton_actu_tableau"
        Me.ToolStripButton_actu_tableau.Text = "Actualiser tableau"
        '
        'ToolStripButton_creer_image
        '
        Me.ToolStripButton_creer_image.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_creer_image.Name = "ToolStripButton_creer_image"
        Me.ToolStripButton_creer_image.Text = "Création Image"
        '
        'ToolStripButton_additionner_att
        '
        Me.ToolStripButton_additionner_att.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_additionner_att.Name = "ToolStripButton_additionner_att"
        Me.ToolStripButton_additionner_att.Text = "Importer Informations dynamiques"
        '
        'ToolStripButton_nom_bloc
        '
        Me.ToolStripButton_nom_bloc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_nom_bloc.Name = "ToolStripButton_nom_bloc"
        Me.ToolStripButton_nom_bloc.Text = "Modifier Nom blocs"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Différencier les blocs en fonction d'attribut"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "Additionner un attribut pour quantifier les blocs"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Text = "Nom du bloc pour créer la nomenclature"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CopierToolStripMenuItem2, Me.CollerToolStripMenuItem2})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'CopierToolStripMenuItem2
        '
        Me.CopierToolStripMenuItem2.Name = "CopierToolStripMenuItem2"
        Me.CopierToolStripMenuItem2.Text = "Copier"
        '
        'CollerToolStripMenuItem2
        '
        Me.CollerToolStripMenuItem2.Name = "CollerToolStripMenuItem2"
        Me.CollerToolStripMenuItem2.Text = "Coller"
        '
        'RichTextBox_info_commande_2
        '
        Me.RichTextBox_info_commande_2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_info_commande_2.Location = New System.Drawing.Point(12, 62)
        Me.RichTextBox_info_commande_2.Name = "RichTextBox_info_commande_2"
        Me.RichTextBox_info_commande_2.Size = New System.Drawing.Size(876, 346)
        Me.RichTextBox_info_commande_2.TabIndex = 3
        Me.RichTextBox_info_commande_2.Text = "Informations exécutions plugin : ////////////////// En attente //////////////////"
        '
        'Form_Nomenclature
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 420)
        Me.Controls.Add(Me.RichTextBox_info_commande_2)
        Me.Controls.Add(Me.ToolStrip2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Name = "Form_Nomenclature"
        Me.Text = "DRANERO-AppliCAD - Nomenclature"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents EnregistrerToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Nomenclature_UP As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Nomenclature_DOWN As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_tailles_colonnes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton6 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents ToolStripMenuItem_export_exel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_NOMENCLATURE_creation_DWG_Legende As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_NOMENCLATURE_creer_dwg_Nomenclature As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton7 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MasquerImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherImageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_actu_tableau As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_creer_image As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_additionner_att As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_nom_bloc As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip2 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents CopierToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CollerToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RichTextBox_info_commande_2 As System.Windows.Forms.RichTextBox
End Class
