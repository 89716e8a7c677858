<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form_Plugins_CAD_V2
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolStrip_MENU = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton_MENU_Chat_GPT = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Fenetre_les_plugins = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Menu_Parametre = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Tutoriel = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.DataGridView_Liste_DWG_a_traiter = New System.Windows.Forms.DataGridView()
        Me.Column_DWG1_Ouvrir = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_DWG_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Supprimer = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Descendre_DWG1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column_Monter_DWG1 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ToolStrip_Menu_DWG = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripButton_ouvrir_fichier_DWG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ouvrir_dossier = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_vider_liste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_open_vers_autocad_all_dwg = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripComboBox_Save_DWG = New System.Windows.Forms.ToolStripComboBox()
        Me.DataGridView_Plugins = New System.Windows.Forms.DataGridView()
        Me.Column_Plugins_Logo = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column_Plugins_Categorie = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_Nom_plugin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_Adresse = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_Dossier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_HTML = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_lien_HTML = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Plugins_DWG_Necessaire = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column_Plugins_Traitement_en_1_fois = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ContextMenuStrip_Rename = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RenommerFonctionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_MENU_PLugins = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Les_plugins = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBox_Rechercher = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Annuler_recherche = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.OuvrirMonDossierFonctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ActualiserFonctionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RichTextBox_info_commande = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip_MENU_info_exe = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Info_exe = New System.Windows.Forms.ToolStripButton()
        Me.DataGridView_DWG_BD1 = New System.Windows.Forms.DataGridView()
        Me.DataGridView_DWG_BD2 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog_DWG = New System.Windows.Forms.OpenFileDialog()
        Me.OpenFileDialog_Excel_XLSX = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog_Excel_XLSX = New System.Windows.Forms.SaveFileDialog()
        Me.FolderBrowserDialog_DWG = New System.Windows.Forms.FolderBrowserDialog()
        Me.ToolStrip_MENU.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.DataGridView_Liste_DWG_a_traiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip_Menu_DWG.SuspendLayout()
        CType(Me.DataGridView_Plugins, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_Rename.SuspendLayout()
        Me.ToolStrip_MENU_PLugins.SuspendLayout()
        Me.ToolStrip_MENU_info_exe.SuspendLayout()
        CType(Me.DataGridView_DWG_BD1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView_DWG_BD2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip_MENU
        '
        Me.ToolStrip_MENU.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripButton_MENU_Chat_GPT, Me.ToolStripButton_Fenetre_les_plugins, Me.ToolStripButton_Menu_Parametre, Me.ToolStripButton_Tutoriel})
        Me.ToolStrip_MENU.Name = "ToolStrip_MENU"
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Text = "Menu"
        Me.ToolStripButton_MENU_Chat_GPT.Name = "ToolStripButton_MENU_Chat_GPT"
        Me.ToolStripButton_MENU_Chat_GPT.Text = "ChatGPT"
        Me.ToolStripButton_Fenetre_les_plugins.Name = "ToolStripButton_Fenetre_les_plugins"
        Me.ToolStripButton_Fenetre_les_plugins.Text = "Les plugins"
        Me.ToolStripButton_Menu_Parametre.Name = "ToolStripButton_Menu_Parametre"
        Me.ToolStripButton_Menu_Parametre.Text = "Paramétres"
        Me.ToolStripButton_Tutoriel.Name = "ToolStripButton_Tutoriel"
        Me.ToolStripButton_Tutoriel.Text = "Fonctionnement"
        '
        'SplitContainer1 : en haut les fichiers DWG et les plugins, en bas les informations
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox_info_commande)
        Me.SplitContainer1.Panel2.Controls.Add(Me.ToolStrip_MENU_info_exe)
        Me.SplitContainer1.Size = New System.Drawing.Size(1100, 640)
        Me.SplitContainer1.SplitterDistance = 470
        '
        'SplitContainer2 : à gauche les fichiers DWG, à droite les plugins
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Panel1.Controls.Add(Me.DataGridView_Liste_DWG_a_traiter)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip_Menu_DWG)
        Me.SplitContainer2.Panel2.Controls.Add(Me.DataGridView_Plugins)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStrip_MENU_PLugins)
        Me.SplitContainer2.Size = New System.Drawing.Size(1100, 470)
        Me.SplitContainer2.SplitterDistance = 500
        '
        'DataGridView_Liste_DWG_a_traiter
        '
        Me.DataGridView_Liste_DWG_a_traiter.AllowUserToAddRows = False
        Me.DataGridView_Liste_DWG_a_traiter.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.None
        Me.DataGridView_Liste_DWG_a_traiter.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_DWG1_Ouvrir, Me.Column_DWG_1, Me.Column_Supprimer, Me.Column_Descendre_DWG1, Me.Column_Monter_DWG1})
        Me.DataGridView_Liste_DWG_a_traiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Liste_DWG_a_traiter.Name = "DataGridView_Liste_DWG_a_traiter"
        Me.DataGridView_Liste_DWG_a_traiter.RowHeadersVisible = False
        Me.Column_DWG1_Ouvrir.HeaderText = "Ouvrir"
        Me.Column_DWG1_Ouvrir.Name = "Column_DWG1_Ouvrir"
        Me.Column_DWG1_Ouvrir.Text = "Ouvrir"
        Me.Column_DWG1_Ouvrir.UseColumnTextForButtonValue = True
        Me.Column_DWG1_Ouvrir.Width = 60
        Me.Column_DWG_1.HeaderText = "Adresse du fichier DWG1"
        Me.Column_DWG_1.Name = "Column_DWG_1"
        Me.Column_DWG_1.ReadOnly = True
        Me.Column_DWG_1.Width = 330
        Me.Column_Supprimer.HeaderText = ""
        Me.Column_Supprimer.Name = "Column_Supprimer"
        Me.Column_Supprimer.Text = "x"
        Me.Column_Supprimer.UseColumnTextForButtonValue = True
        Me.Column_Supprimer.Width = 30
        Me.Column_Descendre_DWG1.HeaderText = ""
        Me.Column_Descendre_DWG1.Name = "Column_Descendre_DWG1"
        Me.Column_Descendre_DWG1.Text = "↓"
        Me.Column_Descendre_DWG1.UseColumnTextForButtonValue = True
        Me.Column_Descendre_DWG1.Width = 30
        Me.Column_Monter_DWG1.HeaderText = ""
        Me.Column_Monter_DWG1.Name = "Column_Monter_DWG1"
        Me.Column_Monter_DWG1.Text = "↑"
        Me.Column_Monter_DWG1.UseColumnTextForButtonValue = True
        Me.Column_Monter_DWG1.Width = 30
        '
        'ToolStrip_Menu_DWG
        '
        Me.ToolStrip_Menu_DWG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripButton_ouvrir_fichier_DWG, Me.ToolStripButton_ouvrir_dossier, Me.ToolStripButton_vider_liste, Me.ToolStripButton_open_vers_autocad_all_dwg, Me.ToolStripComboBox_Save_DWG})
        Me.ToolStrip_Menu_DWG.Name = "ToolStrip_Menu_DWG"
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Text = "Les fichiers DWG à traiter :"
        Me.ToolStripButton_ouvrir_fichier_DWG.Name = "ToolStripButton_ouvrir_fichier_DWG"
        Me.ToolStripButton_ouvrir_fichier_DWG.Text = "Ouvrir un fichier DWG"
        Me.ToolStripButton_ouvrir_dossier.Name = "ToolStripButton_ouvrir_dossier"
        Me.ToolStripButton_ouvrir_dossier.Text = "Ouvrir un dossier"
        Me.ToolStripButton_vider_liste.Name = "ToolStripButton_vider_liste"
        Me.ToolStripButton_vider_liste.Text = "Vider la liste"
        Me.ToolStripButton_open_vers_autocad_all_dwg.Name = "ToolStripButton_open_vers_autocad_all_dwg"
        Me.ToolStripButton_open_vers_autocad_all_dwg.Text = "Ouvrir les fichiers DWG"
        Me.ToolStripComboBox_Save_DWG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox_Save_DWG.Items.AddRange(New Object() {"Sauvegarde automatique", "Sauvegarde manuel"})
        Me.ToolStripComboBox_Save_DWG.Name = "ToolStripComboBox_Save_DWG"
        '
        'DataGridView_Plugins
        '
        Me.DataGridView_Plugins.AllowUserToAddRows = False
        Me.DataGridView_Plugins.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Plugins_Logo, Me.Column_Plugins_Categorie, Me.Column_Plugins_Nom_plugin, Me.Column_Plugins_Adresse, Me.Column_Plugins_Dossier, Me.Column_Plugins_HTML, Me.Column_Plugins_lien_HTML, Me.Column_Plugins_DWG_Necessaire, Me.Column_Plugins_Traitement_en_1_fois})
        Me.DataGridView_Plugins.ContextMenuStrip = Me.ContextMenuStrip_Rename
        Me.DataGridView_Plugins.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Plugins.Name = "DataGridView_Plugins"
        Me.DataGridView_Plugins.ReadOnly = True
        Me.DataGridView_Plugins.RowHeadersVisible = False
        Me.DataGridView_Plugins.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.Column_Plugins_Logo.HeaderText = "Logo"
        Me.Column_Plugins_Logo.Name = "Column_Plugins_Logo"
        Me.Column_Plugins_Logo.Width = 40
        Me.Column_Plugins_Categorie.HeaderText = "Catégorie"
        Me.Column_Plugins_Categorie.Name = "Column_Plugins_Categorie"
        Me.Column_Plugins_Nom_plugin.HeaderText = "Nom"
        Me.Column_Plugins_Nom_plugin.Name = "Column_Plugins_Nom_plugin"
        Me.Column_Plugins_Nom_plugin.Width = 300
        Me.Column_Plugins_Adresse.HeaderText = "Adresse"
        Me.Column_Plugins_Adresse.Name = "Column_Plugins_Adresse"
        Me.Column_Plugins_Adresse.Visible = False
        Me.Column_Plugins_Dossier.HeaderText = "Dossier"
        Me.Column_Plugins_Dossier.Name = "Column_Plugins_Dossier"
        Me.Column_Plugins_Dossier.Visible = False
        Me.Column_Plugins_HTML.HeaderText = "Fonctionnement"
        Me.Column_Plugins_HTML.Name = "Column_Plugins_HTML"
        Me.Column_Plugins_HTML.Visible = False
        Me.Column_Plugins_lien_HTML.HeaderText = "Lien HTML"
        Me.Column_Plugins_lien_HTML.Name = "Column_Plugins_lien_HTML"
        Me.Column_Plugins_lien_HTML.Visible = False
        Me.Column_Plugins_DWG_Necessaire.HeaderText = "Sans DWG requis"
        Me.Column_Plugins_DWG_Necessaire.Name = "Column_Plugins_DWG_Necessaire"
        Me.Column_Plugins_DWG_Necessaire.Visible = False
        Me.Column_Plugins_Traitement_en_1_fois.HeaderText = "Traitement en 1 fois"
        Me.Column_Plugins_Traitement_en_1_fois.Name = "Column_Plugins_Traitement_en_1_fois"
        Me.Column_Plugins_Traitement_en_1_fois.Visible = False
        '
        'ContextMenuStrip_Rename
        '
        Me.ContextMenuStrip_Rename.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RenommerFonctionsToolStripMenuItem})
        Me.ContextMenuStrip_Rename.Name = "ContextMenuStrip_Rename"
        Me.RenommerFonctionsToolStripMenuItem.Name = "RenommerFonctionsToolStripMenuItem"
        Me.RenommerFonctionsToolStripMenuItem.Text = "Ouvrir pour modifications Fichier IA"
        '
        'ToolStrip_MENU_PLugins
        '
        Me.ToolStrip_MENU_PLugins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Les_plugins, Me.ToolStripTextBox_Rechercher, Me.ToolStripButton1, Me.ToolStripButton_Annuler_recherche, Me.ToolStripDropDownButton1})
        Me.ToolStrip_MENU_PLugins.Name = "ToolStrip_MENU_PLugins"
        Me.ToolStripButton_Les_plugins.Name = "ToolStripButton_Les_plugins"
        Me.ToolStripButton_Les_plugins.Text = "Les plugins :"
        Me.ToolStripTextBox_Rechercher.Name = "ToolStripTextBox_Rechercher"
        Me.ToolStripTextBox_Rechercher.Size = New System.Drawing.Size(160, 25)
        Me.ToolStripTextBox_Rechercher.TextBox.MinimumSize = New System.Drawing.Size(160, 0)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Text = "Rechercher"
        Me.ToolStripButton_Annuler_recherche.Name = "ToolStripButton_Annuler_recherche"
        Me.ToolStripButton_Annuler_recherche.Text = "x"
        Me.ToolStripButton_Annuler_recherche.ToolTipText = "Annuler la recherche"
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OuvrirMonDossierFonctionToolStripMenuItem, Me.ActualiserFonctionToolStripMenuItem})
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Text = "Outils"
        Me.OuvrirMonDossierFonctionToolStripMenuItem.Name = "OuvrirMonDossierFonctionToolStripMenuItem"
        Me.OuvrirMonDossierFonctionToolStripMenuItem.Text = "Ouvrir mon dossier Fonction"
        Me.ActualiserFonctionToolStripMenuItem.Name = "ActualiserFonctionToolStripMenuItem"
        Me.ActualiserFonctionToolStripMenuItem.Text = "Actualiser mes fonctions"
        '
        'RichTextBox_info_commande
        '
        Me.RichTextBox_info_commande.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_info_commande.Name = "RichTextBox_info_commande"
        Me.RichTextBox_info_commande.ReadOnly = True
        '
        'ToolStrip_MENU_info_exe
        '
        Me.ToolStrip_MENU_info_exe.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Info_exe})
        Me.ToolStrip_MENU_info_exe.Name = "ToolStrip_MENU_info_exe"
        Me.ToolStripButton_Info_exe.Name = "ToolStripButton_Info_exe"
        Me.ToolStripButton_Info_exe.Text = "Information execution : "
        '
        'DataGridView_DWG_BD1 / DataGridView_DWG_BD2 : les attributs importés des fichiers DWG
        '
        Me.DataGridView_DWG_BD1.AllowUserToAddRows = False
        Me.DataGridView_DWG_BD1.Name = "DataGridView_DWG_BD1"
        Me.DataGridView_DWG_BD1.Visible = False
        Me.DataGridView_DWG_BD2.AllowUserToAddRows = False
        Me.DataGridView_DWG_BD2.Name = "DataGridView_DWG_BD2"
        Me.DataGridView_DWG_BD2.Visible = False
        '
        'Les boîtes de dialogue
        '
        Me.OpenFileDialog_DWG.Filter = "DWG (*.dwg)|*.dwg"
        Me.OpenFileDialog_DWG.Title = "Ouvrir fichier DWG"
        Me.OpenFileDialog_Excel_XLSX.Filter = "Excel (*.xlsx)|*.xlsx"
        Me.OpenFileDialog_Excel_XLSX.Title = "Ouvrir votre fichier Excel"
        Me.SaveFileDialog_Excel_XLSX.Filter = "Excel (*.xlsx)|*.xlsx"
        Me.SaveFileDialog_Excel_XLSX.Title = "Sauvegarder votre fichier Excel"
        '
        'Form_Plugins_CAD_V2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 665)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.DataGridView_DWG_BD1)
        Me.Controls.Add(Me.DataGridView_DWG_BD2)
        Me.Controls.Add(Me.ToolStrip_MENU)
        Me.Name = "Form_Plugins_CAD_V2"
        Me.Text = "Plugins-CAD-V2"
        Me.ToolStrip_MENU.ResumeLayout(False)
        Me.ToolStrip_MENU.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.DataGridView_Liste_DWG_a_traiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip_Menu_DWG.ResumeLayout(False)
        Me.ToolStrip_Menu_DWG.PerformLayout()
        CType(Me.DataGridView_Plugins, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_Rename.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.PerformLayout()
        Me.ToolStrip_MENU_info_exe.ResumeLayout(False)
        Me.ToolStrip_MENU_info_exe.PerformLayout()
        CType(Me.DataGridView_DWG_BD1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView_DWG_BD2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ToolStrip_MENU As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton_MENU_Chat_GPT As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Fenetre_les_plugins As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Menu_Parametre As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Tutoriel As System.Windows.Forms.ToolStripButton
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents DataGridView_Liste_DWG_a_traiter As System.Windows.Forms.DataGridView
    Friend WithEvents Column_DWG1_Ouvrir As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column_DWG_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Supprimer As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column_Descendre_DWG1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents Column_Monter_DWG1 As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ToolStrip_Menu_DWG As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel2 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripButton_ouvrir_fichier_DWG As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ouvrir_dossier As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_vider_liste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_open_vers_autocad_all_dwg As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripComboBox_Save_DWG As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents DataGridView_Plugins As System.Windows.Forms.DataGridView
    Friend WithEvents Column_Plugins_Logo As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column_Plugins_Categorie As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_Nom_plugin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_Adresse As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_Dossier As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_HTML As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_lien_HTML As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_Plugins_DWG_Necessaire As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column_Plugins_Traitement_en_1_fois As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents ContextMenuStrip_Rename As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RenommerFonctionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStrip_MENU_PLugins As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Les_plugins As System.Windows.Forms.ToolStripLabel
    Friend WithEvents ToolStripTextBox_Rechercher As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Annuler_recherche As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDropDownButton1 As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents OuvrirMonDossierFonctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ActualiserFonctionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RichTextBox_info_commande As System.Windows.Forms.RichTextBox
    Friend WithEvents ToolStrip_MENU_info_exe As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Info_exe As System.Windows.Forms.ToolStripButton
    Friend WithEvents DataGridView_DWG_BD1 As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridView_DWG_BD2 As System.Windows.Forms.DataGridView
    Friend WithEvents OpenFileDialog_DWG As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OpenFileDialog_Excel_XLSX As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog_Excel_XLSX As System.Windows.Forms.SaveFileDialog
    Friend WithEvents FolderBrowserDialog_DWG As System.Windows.Forms.FolderBrowserDialog
End Class
