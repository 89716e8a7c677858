<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Datagridview_DWG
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
        Me.ToolStrip_Attributs_blocs = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.EnregistrerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ATTRIBUTS_BD2_UP = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ATTRIBUTS_BD2_DOWN = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Tailes_colonne = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_BD2_Exporter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_BD2_Importer_Excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_effacer_Tableau = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.EspaceObjetToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOUTLesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SélectionnerLesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TexteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DesTextesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspacePapierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlocsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TOUTLesBlocsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrésentationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LesPrésentationsDuDWGToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripDropDownButton2 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CalqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CréerCalqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfficherLesCalquesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChatgptToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterInformationsPourIAToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlocsToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterInformationsDynamiquesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImporterDimensionEtCompositionDesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CréerLesImagesDesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AfficherLesImagesDesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.SupprimerLesLignesSELECTIONNESToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLesLignesNonSélectionnéesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RichTextBox_Info_Commande_2 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip_Attributs_blocs.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip_Attributs_blocs
        '
        Me.ToolStrip_Attributs_blocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.EnregistrerToolStripButton, Me.ToolStripButton_ATTRIBUTS_BD2_UP, Me.ToolStripButton_ATTRIBUTS_BD2_DOWN, Me.ToolStripButton_Tailes_colonne, Me.ToolStripButton_BD2_Exporter, Me.ToolStripButton_BD2_Importer_Excel, Me.ToolStripButton_effacer_Tableau})
        Me.ToolStrip_Attributs_blocs.Name = "ToolStrip_Attributs_blocs"
        Me.ToolStrip_Attributs_blocs.TabIndex = 1
        Me.ToolStrip_Attributs_blocs.Text = "/"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripDropDownButton1, Me.ToolStripDropDownButton2})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "/"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Données"
        '
        'EnregistrerToolStripButton
        '
        Me.EnregistrerToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.EnregistrerToolStripButton.Name = "EnregistrerToolStripButton"
        Me.EnregistrerToolStripButton.Text = "Enregistrer"
        '
        'ToolStripButton_ATTRIBUTS_BD2_UP
        '
        Me.ToolStripButton_ATTRIBUTS_BD2_UP.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_ATTRIBUTS_BD2_UP.Name = "ToolStripButton_ATTRIBUTS_BD2_UP"
        Me.ToolStripButton_ATTRIBUTS_BD2_UP.Text = "Monter Ligne"
        '
        'ToolStripButton_ATTRIBUTS_BD2_DOWN
        '
        Me.ToolStripButton_ATTRIBUTS_BD2_DOWN.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_ATTRIBUTS_BD2_DOWN.Name = "ToolStripButton_ATTRIBUTS_BD2_DOWN"
        Me.ToolStripButton_ATTRIBUTS_BD2_DOWN.Text = "Descendre ligne"
        '
        'ToolStripButton_Tailes_colonne
        '
        Me.ToolStripButton_Tailes_colonne.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_Tailes_colonne.Name = "ToolStripButton_Tailes_colonne"
        Me.ToolStripButton_Tailes_colonne.Text = "Taille colonne"
        '
        'ToolStripButton_BD2_Exporter
        '
        Me.ToolStripButton_BD2_Exporter.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_BD2_Exporter.Name = "ToolStripButton_BD2_Exporter"
        Me.ToolStripButton_BD2_Exporter.Text = "Exporter vers EXCEL"
        '
        'ToolStripButton_BD2_Importer_Excel
        '
        Me.ToolStripButton_BD2_Importer_Excel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_BD2_Importer_Excel.Name = "ToolStripButton_BD2_Importer_Excel"
        Me.ToolStripButton_BD2_Importer_Excel.Text = "Importer depuis EXCEL"
        '
        'ToolStripButton_effacer_Tableau
        '
        Me.ToolStripButton_effacer_Tableau.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripButton_effacer_Tableau.Name = "ToolStripButton_effacer_Tableau"
        Me.ToolStripButton_effacer_Tableau.Text = "Effacer Tableau"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Text = "Outils"
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EspaceObjetToolStripMenuItem, Me.EspacePapierToolStripMenuItem, Me.PrésentationToolStripMenuItem})
        Me.ToolStripDropDownButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Text = "Importer"
        '
        'EspaceObjetToolStripMenuItem
        '
        Me.EspaceObjetToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlocsToolStripMenuItem, Me.TexteToolStripMenuItem})
        Me.EspaceObjetToolStripMenuItem.Name = "EspaceObjetToolStripMenuItem"
        Me.EspaceObjetToolStripMenuItem.Text = "Espace Objet"
        '
        'BlocsToolStripMenuItem
        '
        Me.BlocsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TOUTLesBlocsToolStripMenuItem, Me.SélectionnerLesBlocsToolStripMenuItem})
        Me.BlocsToolStripMenuItem.Name = "BlocsToolStripMenuItem"
        Me.BlocsToolStripMenuItem.Text = "Blocs"
        '
        'TOUTLesBlocsToolStripMenuItem
        '
        Me.TOUTLesBlocsToolStripMenuItem.Name = "TOUTLesBlocsToolStripMenuItem"
        Me.TOUTLesBlocsToolStripMenuItem.Text = "TOUT les blocs"
        '
        'SélectionnerLesBlocsToolStripMenuItem
        '
        Me.SélectionnerLesBlocsToolStripMenuItem.Name = "SélectionnerLesBlocsToolStripMenuItem"
        Me.SélectionnerLesBlocsToolStripMenuItem.Text = "Sélectionner les blocs"
        '
        'TexteToolStripMenuItem
        '
        Me.TexteToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DesTextesToolStripMenuItem})
        Me.TexteToolStripMenuItem.Name = "TexteToolStripMenuItem"
        Me.TexteToolStripMenuItem.Text = "Texte"
        '
        'DesTextesToolStripMenuItem
        '
        Me.DesTextesToolStripMenuItem.Name = "DesTextesToolStripMenuItem"
        Me.DesTextesToolStripMenuItem.Text = "Des textes"
        '
        'EspacePapierToolStripMenuItem
        '
        Me.EspacePapierToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BlocsToolStripMenuItem1})
        Me.EspacePapierToolStripMenuItem.Name = "EspacePapierToolStripMenuItem"
        Me.EspacePapierToolStripMenuItem.Text = "Espace Papier"
        '
        'BlocsToolStripMenuItem1
        '
        Me.BlocsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TOUTLesBlocsToolStripMenuItem1})
        Me.BlocsToolStripMenuItem1.Name = "BlocsToolStripMenuItem1"
        Me.BlocsToolStripMenuItem1.Text = "Blocs"
        '
        'TOUTLesBlocsToolStripMenuItem1
        '
        Me.TOUTLesBlocsToolStripMenuItem1.Name = "TOUTLesBlocsToolStripMenuItem1"
        Me.TOUTLesBlocsToolStripMenuItem1.Text = "TOUT les blocs"
        '
        'PrésentationToolStripMenuItem
        '
        Me.PrésentationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LesPrésentationsDuDWGToolStripMenuItem})
        Me.PrésentationToolStripMenuItem.Name = "PrésentationToolStripMenuItem"
        Me.PrésentationToolStripMenuItem.Text = "Présentation"
        '
        'LesPrésentationsDuDWGToolStripMenuItem
        '
        Me.LesPrésentationsDuDWGToolStripMenuItem.Name = "LesPrésentationsDuDWGToolStripMenuItem"
        Me.LesPrésentationsDuDWGToolStripMenuItem.Text = "Les présentations du DWG"
        '
        'ToolStripDropDownButton2
        '
        Me.ToolStripDropDownButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CalqueToolStripMenuItem, Me.ChatgptToolStripMenuItem, Me.BlocsToolStripMenuItem2, Me.ImagesToolStripMenuItem})
        Me.ToolStripDropDownButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripDropDownButton2.Name = "ToolStripDropDownButton2"
        Me.ToolStripDropDownButton2.Text = "Outils"
        '
        'CalqueToolStripMenuItem
        '
        Me.CalqueToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CréerCalqueToolStripMenuItem, Me.AfficherLesCalquesToolStripMenuItem})
        Me.CalqueToolStripMenuItem.Name = "CalqueToolStripMenuItem"
        Me.CalqueToolStripMenuItem.Text = "Calque"
        '
        'CréerCalqueToolStripMenuItem
        '
        Me.CréerCalqueToolStripMenuItem.Name = "CréerCalqueToolStripMenuItem"
        Me.CréerCalqueToolStripMenuItem.Text = "Créer calque"
        '
        'AfficherLesCalquesToolStripMenuItem
        '
        Me.AfficherLesCalquesToolStripMenuItem.Name = "AfficherLesCalquesToolStripMenuItem"
        Me.AfficherLesCalquesToolStripMenuItem.Text = "Afficher les calques"
        '
        'ChatgptToolStripMenuItem
        '
        Me.ChatgptToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExporterInformationsPourIAToolStripMenuItem})
        Me.ChatgptToolStripMenuItem.Name = "ChatgptToolStripMenuItem"
        Me.ChatgptToolStripMenuItem.Text = "Chatgpt"
        '
        'ExporterInformationsPourIAToolStripMenuItem
        '
        Me.ExporterInformationsPourIAToolStripMenuItem.Name = "ExporterInformationsPourIAToolStripMenuItem"
        Me.ExporterInformationsPourIAToolStripMenuItem.Text = "Exporter informations pour IA"
        '
        'BlocsToolStripMenuItem2
        '
        Me.BlocsToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImporterInformationsDynamiquesToolStripMenuItem, Me.ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem, Me.ImporterDimensionEtCompositionDesBlocsToolStripMenuItem})
        Me.BlocsToolStripMenuItem2.Name = "BlocsToolStripMenuItem2"
        Me.BlocsToolStripMenuItem2.Text = "Blocs"
        '
        'ImporterInformationsDynamiquesToolStripMenuItem
        '
        Me.ImporterInformationsDynamiquesToolStripMenuItem.Name = "ImporterInformationsDynamiquesToolStripMenuItem"
        Me.ImporterInformationsDynamiquesToolStripMenuItem.Text = "Importer informations dynamiques"
        '
        'ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem
        '
        Me.ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem.Name = "ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem"
        Me.ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem.Text = "Importer les textes contenu dans les blocs"
        '
        'ImporterDimensionEtCompositionDesBlocsToolStripMenuItem
        '
        Me.ImporterDimensionEtCompositionDesBlocsToolStripMenuItem.Name = "ImporterDimensionEtCompositionDesBlocsToolStripMenuItem"
        Me.ImporterDimensionEtCompositionDesBlocsToolStripMenuItem.Text = "Importer Dimension et composition des blocs"
        '
        'ImagesToolStripMenuItem
        '
        Me.ImagesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CréerLesImagesDesBlocsToolStripMenuItem, Me.AfficherLesImagesDesBlocsToolStripMenuItem})
        Me.ImagesToolStripMenuItem.Name = "ImagesToolStripMenuItem"
        Me.ImagesToolStripMenuItem.Text = "Images"
        '
        'CréerLesImagesDesBlocsToolStripMenuItem
        '
        Me.CréerLesImagesDesBlocsToolStripMenuItem.Name = "CréerLesImagesDesBlocsToolStripMenuItem"
        Me.CréerLesImagesDesBlocsToolStripMenuItem.Text = "Créer les images des blocs"
        '
        'AfficherLesImagesDesBlocsToolStripMenuItem
        '
        Me.AfficherLesImagesDesBlocsToolStripMenuItem.Name = "AfficherLesImagesDesBlocsToolStripMenuItem"
        Me.AfficherLesImagesDesBlocsToolStripMenuItem.Text = "Afficher les images des blocs"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SupprimerLesLignesSELECTIONNESToolStripMenuItem, Me.SupprimerLesLignesNonSélectionnéesToolStripMenuItem, Me.PropagerValeurAuxMemesBlocsToolStripMenuItem, Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem, Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        '
        'SupprimerLesLignesSELECTIONNESToolStripMenuItem
        '
        Me.SupprimerLesLignesSELECTIONNESToolStripMenuItem.Name = "SupprimerLesLignesSELECTIONNESToolStripMenuItem"
        Me.SupprimerLesLignesSELECTIONNESToolStripMenuItem.Text = "Supprimer les lignes SELECTIONNES"
        '
        'SupprimerLesLignesNonSélectionnéesToolStripMenuItem
        '
        Me.SupprimerLesLignesNonSélectionnéesToolStripMenuItem.Name = "SupprimerLesLignesNonSélectionnéesToolStripMenuItem"
        Me.SupprimerLesLignesNonSélectionnéesToolStripMenuItem.Text = "Supprimer les lignes NON sélectionnées"
        '
        'PropagerValeurAuxMemesBlocsToolStripMenuItem
        '
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem.Name = "PropagerValeurAuxMemesBlocsToolStripMenuItem"
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem.Text = "Propager valeur aux memes blocs"
        '
        'SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem
        '
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Name = "SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem"
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Text = "Supprimer les lignes AVEC la même valeur"
        '
        'SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem
        '
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Name = "SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem"
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Text = "Supprimer les lignes SANS la même valeur"
        '
        'RichTextBox_Info_Commande_2
        '
        Me.RichTextBox_Info_Commande_2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBox_Info_Commande_2.Location = New System.Drawing.Point(12, 62)
        Me.RichTextBox_Info_Commande_2.Name = "RichTextBox_Info_Commande_2"
        Me.RichTextBox_Info_Commande_2.Size = New System.Drawing.Size(876, 346)
        Me.RichTextBox_Info_Commande_2.TabIndex = 3
        Me.RichTextBox_Info_Commande_2.Text = "Informations execution plugin :"
        '
        'Form_Datagridview_DWG
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 420)
        Me.Controls.Add(Me.RichTextBox_Info_Commande_2)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.ToolStrip_Attributs_blocs)
        Me.Name = "Form_Datagridview_DWG"
        Me.Text = "DRANERO-AppliCAD - Données DWG"
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip_Attributs_blocs.ResumeLayout(False)
        Me.ToolStrip_Attributs_blocs.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip_Attributs_blocs As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents EnregistrerToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ATTRIBUTS_BD2_UP As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ATTRIBUTS_BD2_DOWN As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Tailes_colonne As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_BD2_Exporter As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_BD2_Importer_Excel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_effacer_Tableau As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel3 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents EspaceObjetToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TOUTLesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SélectionnerLesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TexteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DesTextesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EspacePapierToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlocsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TOUTLesBlocsToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PrésentationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LesPrésentationsDuDWGToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton2 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents CalqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CréerCalqueToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherLesCalquesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChatgptToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExporterInformationsPourIAToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BlocsToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImporterInformationsDynamiquesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImporterLesTextesContenuesDansLesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImporterDimensionEtCompositionDesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImagesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CréerLesImagesDesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AfficherLesImagesDesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents SupprimerLesLignesSELECTIONNESToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLesLignesNonSélectionnéesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PropagerValeurAuxMemesBlocsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RichTextBox_Info_Commande_2 As System.Windows.Forms.RichTextBox
End Class
