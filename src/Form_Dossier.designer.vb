Partial Class Form_Dossier
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Dossier))
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CheckBox_folio_suivant = New System.Windows.Forms.CheckBox()
        Me.CheckBox_reperer_date_day = New System.Windows.Forms.CheckBox()
        Me.Button_Executer = New System.Windows.Forms.Button()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_cocher_all_traitement = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_décocher_all_traitement = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_DESIGNATION_presentation = New System.Windows.Forms.ToolStripButton()
        Me.CheckBox_imprimer = New System.Windows.Forms.CheckBox()
        Me.CheckBox_last_indice_folio = New System.Windows.Forms.CheckBox()
        Me.CheckBox_maj_presentation = New System.Windows.Forms.CheckBox()
        Me.CheckBox_MAJ_Sommaire = New System.Windows.Forms.CheckBox()
        Me.CheckBox_nombre_folio = New System.Windows.Forms.CheckBox()
        Me.CheckBox_folio = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.TextBox_ID_INDICE = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.TextBox_ID_NUMERO = New System.Windows.Forms.TextBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.TextBox_ID_TYPE = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.TextBox_ID_NIVEAU = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.TextBox_ID_BAT = New System.Windows.Forms.TextBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.TextBox_ID_LOT = New System.Windows.Forms.TextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.TextBox_ID_PHASE = New System.Windows.Forms.TextBox()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.TextBox_ID_EMETTEUR = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.TextBox_ID_AFFAIRE = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.TextBox_LARGEUR = New System.Windows.Forms.TextBox()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.TextBox_LONGUEUR = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.TextBox_FORMAT = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.TextBox_ECHELLE = New System.Windows.Forms.TextBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.TextBox_Date = New System.Windows.Forms.TextBox()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TextBox_IK1_MAX = New System.Windows.Forms.TextBox()
        Me.TextBox_IK23_MAX = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TextBox_REGIME_NEUTRE = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TextBox_DATE_1er_diffusion = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.TextBox_FOLIO_SUIVANT = New System.Windows.Forms.TextBox()
        Me.Label_nom_folio = New System.Windows.Forms.Label()
        Me.TextBox_Nom_du_folio = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.TextBox_DESIGNATION_PLAN_3 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TextBox_NOMBRE_FOLIO = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TextBox_N_PLAN = New System.Windows.Forms.TextBox()
        Me.TextBox_DESIGNATION_PLAN_1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TextBox_DESIGNATION_PLAN_2 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TextBox_REPERE_FOLIO = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TextBox_NUM_AFFAIRE = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TextBox_AFFAIRE1 = New System.Windows.Forms.TextBox()
        Me.TextBox_AFFAIRE2 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TextBox_AFFAIRE3 = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox_CLIENT1 = New System.Windows.Forms.TextBox()
        Me.TextBox_CLIENT2 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TextBox_CLIENT3 = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Société = New System.Windows.Forms.GroupBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TextBox_Nom_societe = New System.Windows.Forms.TextBox()
        Me.TextBox_ADRESSE = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TextBox_CODE_POSTAL_VILLE = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.TextBox_MAIL = New System.Windows.Forms.TextBox()
        Me.TextBox_CONTACT = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.DataGridView_Indice = New System.Windows.Forms.DataGridView()
        Me.Column_Indice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Description_Indice = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Dessiné = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Verifié = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Approuvé = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPageParametre = New System.Windows.Forms.TabPage()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TreeView_Blocs = New System.Windows.Forms.TreeView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown_Option_pourcentage = New System.Windows.Forms.NumericUpDown()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_MENU_PLugins = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitContainer5 = New System.Windows.Forms.SplitContainer()
        Me.DataGridView_mes_cartouches = New System.Windows.Forms.DataGridView()
        Me.Column_Valeurs_DRANERO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Correspondance_Variables = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_Vos_attributs = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RichTextBox_Liste_bloc = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_save_fichier_IA = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox_rechercher_Paramétre = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton_Annuler_recherche = New System.Windows.Forms.ToolStripButton()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.CheckedListBox_Cartouches = New System.Windows.Forms.CheckedListBox()
        Me.ToolStrip_Menu_DWG = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Les_plugins = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_cocher_cartouche = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_décocher_cartouche = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDropDownButton1 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.SélectionneUniqueToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer6 = New System.Windows.Forms.SplitContainer()
        Me.PictureBox_button_afficher_DWG = New System.Windows.Forms.PictureBox()
        Me.RichTextBox_Info_Commande_2 = New System.Windows.Forms.RichTextBox()
        Me.Panel1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Société.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageParametre.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        CType(Me.NumericUpDown_Option_pourcentage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip3.SuspendLayout()
        Me.ToolStrip_MENU_PLugins.SuspendLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer5.Panel1.SuspendLayout()
        Me.SplitContainer5.Panel2.SuspendLayout()
        Me.SplitContainer5.SuspendLayout()
        CType(Me.DataGridView_mes_cartouches, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip4.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.ToolStrip_Menu_DWG.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer6.Panel1.SuspendLayout()
        Me.SplitContainer6.Panel2.SuspendLayout()
        Me.SplitContainer6.SuspendLayout()
        CType(Me.PictureBox_button_afficher_DWG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.CheckBox_folio_suivant)
        Me.Panel1.Controls.Add(Me.CheckBox_reperer_date_day)
        Me.Panel1.Controls.Add(Me.Button_Executer)
        Me.Panel1.Controls.Add(Me.ToolStrip1)
        Me.Panel1.Controls.Add(Me.CheckBox_imprimer)
        Me.Panel1.Controls.Add(Me.CheckBox_last_indice_folio)
        Me.Panel1.Controls.Add(Me.CheckBox_maj_presentation)
        Me.Panel1.Controls.Add(Me.CheckBox_MAJ_Sommaire)
        Me.Panel1.Controls.Add(Me.CheckBox_nombre_folio)
        Me.Panel1.Controls.Add(Me.CheckBox_folio)
        Me.Panel1.Location = New System.Drawing.Point(5, 492)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(887, 127)
        Me.Panel1.TabIndex = 275
        '
        'CheckBox_folio_suivant
        '
        Me.CheckBox_folio_suivant.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_folio_suivant.AutoSize = True
        Me.CheckBox_folio_suivant.Checked = True
        Me.CheckBox_folio_suivant.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_folio_suivant.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_folio_suivant.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_folio_suivant.Location = New System.Drawing.Point(349, 57)
        Me.CheckBox_folio_suivant.Name = "CheckBox_folio_suivant"
        Me.CheckBox_folio_suivant.Size = New System.Drawing.Size(209, 19)
        Me.CheckBox_folio_suivant.TabIndex = 276
        Me.CheckBox_folio_suivant.Text = "Repérer les valeurs folios suivant"
        Me.CheckBox_folio_suivant.UseVisualStyleBackColor = True
        '
        'CheckBox_reperer_date_day
        '
        Me.CheckBox_reperer_date_day.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_reperer_date_day.AutoSize = True
        Me.CheckBox_reperer_date_day.Checked = True
        Me.CheckBox_reperer_date_day.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_reperer_date_day.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_reperer_date_day.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_reperer_date_day.Location = New System.Drawing.Point(349, 82)
        Me.CheckBox_reperer_date_day.Name = "CheckBox_reperer_date_day"
        Me.CheckBox_reperer_date_day.Size = New System.Drawing.Size(184, 19)
        Me.CheckBox_reperer_date_day.TabIndex = 275
        Me.CheckBox_reperer_date_day.Text = "Repérer la dâte d'aujourd'hui"
        Me.CheckBox_reperer_date_day.UseVisualStyleBackColor = True
        '
        'Button_Executer
        '
        Me.Button_Executer.Location = New System.Drawing.Point(804, 82)
        Me.Button_Executer.Name = "Button_Executer"
        Me.Button_Executer.Size = New System.Drawing.Size(75, 23)
        Me.Button_Executer.TabIndex = 274
        Me.Button_Executer.Text = "Executer"
        Me.Button_Executer.UseVisualStyleBackColor = True
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator3, Me.ToolStripButton3, Me.ToolStripSeparator4, Me.ToolStripButton_cocher_all_traitement, Me.ToolStripButton_décocher_all_traitement, Me.ToolStripSeparator10, Me.ToolStripLabel5, Me.ToolStripSeparator11, Me.ToolStripButton1, Me.ToolStripSeparator12, Me.ToolStripButton_DESIGNATION_presentation})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(885, 34)
        Me.ToolStrip1.TabIndex = 273
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(86, 20)
        Me.ToolStripButton3.Text = "Repérages : "
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton_cocher_all_traitement
        '
        Me.ToolStripButton_cocher_all_traitement.Image = CType(resources.GetObject("ToolStripButton_cocher_all_traitement.Image"), System.Drawing.Image)
        Me.ToolStripButton_cocher_all_traitement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_cocher_all_traitement.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButton_cocher_all_traitement.Name = "ToolStripButton_cocher_all_traitement"
        Me.ToolStripButton_cocher_all_traitement.Size = New System.Drawing.Size(68, 34)
        Me.ToolStripButton_cocher_all_traitement.Text = "Cocher "
        '
        'ToolStripButton_décocher_all_traitement
        '
        Me.ToolStripButton_décocher_all_traitement.Image = CType(resources.GetObject("ToolStripButton_décocher_all_traitement.Image"), System.Drawing.Image)
        Me.ToolStripButton_décocher_all_traitement.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_décocher_all_traitement.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButton_décocher_all_traitement.Name = "ToolStripButton_décocher_all_traitement"
        Me.ToolStripButton_décocher_all_traitement.Size = New System.Drawing.Size(80, 34)
        Me.ToolStripButton_décocher_all_traitement.Text = "Décocher "
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.Image = CType(resources.GetObject("ToolStripLabel5.Image"), System.Drawing.Image)
        Me.ToolStripLabel5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel5.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.Size = New System.Drawing.Size(204, 20)
        Me.ToolStripLabel5.Text = "Importer  les info d'un autre DWG"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(151, 20)
        Me.ToolStripButton1.Text = "Passer à l'indice suivant"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton_DESIGNATION_presentation
        '
        Me.ToolStripButton_DESIGNATION_presentation.Image = CType(resources.GetObject("ToolStripButton_DESIGNATION_presentation.Image"), System.Drawing.Image)
        Me.ToolStripButton_DESIGNATION_presentation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_DESIGNATION_presentation.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_DESIGNATION_presentation.Name = "ToolStripButton_DESIGNATION_presentation"
        Me.ToolStripButton_DESIGNATION_presentation.Size = New System.Drawing.Size(200, 20)
        Me.ToolStripButton_DESIGNATION_presentation.Text = "Désignation = Nom présentation"
        '
        'CheckBox_imprimer
        '
        Me.CheckBox_imprimer.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_imprimer.AutoSize = True
        Me.CheckBox_imprimer.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_imprimer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_imprimer.Location = New System.Drawing.Point(576, 63)
        Me.CheckBox_imprimer.Name = "CheckBox_imprimer"
        Me.CheckBox_imprimer.Size = New System.Drawing.Size(120, 19)
        Me.CheckBox_imprimer.TabIndex = 271
        Me.CheckBox_imprimer.Text = "Imprimer en PDF"
        Me.CheckBox_imprimer.UseVisualStyleBackColor = True
        '
        'CheckBox_last_indice_folio
        '
        Me.CheckBox_last_indice_folio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_last_indice_folio.AutoSize = True
        Me.CheckBox_last_indice_folio.Checked = True
        Me.CheckBox_last_indice_folio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_last_indice_folio.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_last_indice_folio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_last_indice_folio.Location = New System.Drawing.Point(37, 38)
        Me.CheckBox_last_indice_folio.Name = "CheckBox_last_indice_folio"
        Me.CheckBox_last_indice_folio.Size = New System.Drawing.Size(215, 19)
        Me.CheckBox_last_indice_folio.TabIndex = 241
        Me.CheckBox_last_indice_folio.Text = "Mise à jour dernier Indice sur Folio"
        Me.CheckBox_last_indice_folio.UseVisualStyleBackColor = True
        '
        'CheckBox_maj_presentation
        '
        Me.CheckBox_maj_presentation.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_maj_presentation.AutoSize = True
        Me.CheckBox_maj_presentation.Enabled = False
        Me.CheckBox_maj_presentation.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_maj_presentation.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_maj_presentation.Location = New System.Drawing.Point(576, 38)
        Me.CheckBox_maj_presentation.Name = "CheckBox_maj_presentation"
        Me.CheckBox_maj_presentation.Size = New System.Drawing.Size(165, 19)
        Me.CheckBox_maj_presentation.TabIndex = 243
        Me.CheckBox_maj_presentation.Text = "Mise à jour présentations"
        Me.CheckBox_maj_presentation.UseVisualStyleBackColor = True
        '
        'CheckBox_MAJ_Sommaire
        '
        Me.CheckBox_MAJ_Sommaire.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_MAJ_Sommaire.AutoSize = True
        Me.CheckBox_MAJ_Sommaire.Checked = True
        Me.CheckBox_MAJ_Sommaire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_MAJ_Sommaire.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_MAJ_Sommaire.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_MAJ_Sommaire.Location = New System.Drawing.Point(37, 61)
        Me.CheckBox_MAJ_Sommaire.Name = "CheckBox_MAJ_Sommaire"
        Me.CheckBox_MAJ_Sommaire.Size = New System.Drawing.Size(163, 19)
        Me.CheckBox_MAJ_Sommaire.TabIndex = 239
        Me.CheckBox_MAJ_Sommaire.Text = "Mise à jour du sommaire"
        Me.CheckBox_MAJ_Sommaire.UseVisualStyleBackColor = True
        '
        'CheckBox_nombre_folio
        '
        Me.CheckBox_nombre_folio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_nombre_folio.AutoSize = True
        Me.CheckBox_nombre_folio.Checked = True
        Me.CheckBox_nombre_folio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_nombre_folio.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_nombre_folio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_nombre_folio.Location = New System.Drawing.Point(37, 86)
        Me.CheckBox_nombre_folio.Name = "CheckBox_nombre_folio"
        Me.CheckBox_nombre_folio.Size = New System.Drawing.Size(160, 19)
        Me.CheckBox_nombre_folio.TabIndex = 238
        Me.CheckBox_nombre_folio.Text = "Repérer nombre de folio"
        Me.CheckBox_nombre_folio.UseVisualStyleBackColor = True
        '
        'CheckBox_folio
        '
        Me.CheckBox_folio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.CheckBox_folio.AutoSize = True
        Me.CheckBox_folio.Checked = True
        Me.CheckBox_folio.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_folio.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.CheckBox_folio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.CheckBox_folio.Location = New System.Drawing.Point(349, 36)
        Me.CheckBox_folio.Name = "CheckBox_folio"
        Me.CheckBox_folio.Size = New System.Drawing.Size(124, 19)
        Me.CheckBox_folio.TabIndex = 237
        Me.CheckBox_folio.Text = "Repérer les folios"
        Me.CheckBox_folio.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPageParametre)
        Me.TabControl1.Location = New System.Drawing.Point(3, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(904, 638)
        Me.TabControl1.TabIndex = 276
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.GroupBox6)
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.Société)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(896, 612)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Info Affaire"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_INDICE)
        Me.GroupBox6.Controls.Add(Me.Label33)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_NUMERO)
        Me.GroupBox6.Controls.Add(Me.Label32)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_TYPE)
        Me.GroupBox6.Controls.Add(Me.Label31)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_NIVEAU)
        Me.GroupBox6.Controls.Add(Me.Label30)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_BAT)
        Me.GroupBox6.Controls.Add(Me.Label29)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_LOT)
        Me.GroupBox6.Controls.Add(Me.Label28)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_PHASE)
        Me.GroupBox6.Controls.Add(Me.Label26)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_EMETTEUR)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.TextBox_ID_AFFAIRE)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Location = New System.Drawing.Point(17, 413)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(875, 59)
        Me.GroupBox6.TabIndex = 287
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Identifiants Cartouche"
        '
        'TextBox_ID_INDICE
        '
        Me.TextBox_ID_INDICE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_INDICE.Location = New System.Drawing.Point(797, 32)
        Me.TextBox_ID_INDICE.Name = "TextBox_ID_INDICE"
        Me.TextBox_ID_INDICE.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_INDICE.TabIndex = 294
        '
        'Label33
        '
        Me.Label33.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label33.AutoSize = True
        Me.Label33.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label33.Location = New System.Drawing.Point(797, 16)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(43, 13)
        Me.Label33.TabIndex = 293
        Me.Label33.Text = "INDICE"
        '
        'TextBox_ID_NUMERO
        '
        Me.TextBox_ID_NUMERO.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_NUMERO.Location = New System.Drawing.Point(558, 32)
        Me.TextBox_ID_NUMERO.Name = "TextBox_ID_NUMERO"
        Me.TextBox_ID_NUMERO.Size = New System.Drawing.Size(233, 20)
        Me.TextBox_ID_NUMERO.TabIndex = 292
        '
        'Label32
        '
        Me.Label32.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label32.AutoSize = True
        Me.Label32.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label32.Location = New System.Drawing.Point(558, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(55, 13)
        Me.Label32.TabIndex = 291
        Me.Label32.Text = "NUMERO"
        '
        'TextBox_ID_TYPE
        '
        Me.TextBox_ID_TYPE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_TYPE.Location = New System.Drawing.Point(481, 32)
        Me.TextBox_ID_TYPE.Name = "TextBox_ID_TYPE"
        Me.TextBox_ID_TYPE.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_TYPE.TabIndex = 290
        '
        'Label31
        '
        Me.Label31.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label31.AutoSize = True
        Me.Label31.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label31.Location = New System.Drawing.Point(481, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(35, 13)
        Me.Label31.TabIndex = 289
        Me.Label31.Text = "TYPE"
        '
        'TextBox_ID_NIVEAU
        '
        Me.TextBox_ID_NIVEAU.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_NIVEAU.Location = New System.Drawing.Point(404, 32)
        Me.TextBox_ID_NIVEAU.Name = "TextBox_ID_NIVEAU"
        Me.TextBox_ID_NIVEAU.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_NIVEAU.TabIndex = 288
        '
        'Label30
        '
        Me.Label30.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label30.AutoSize = True
        Me.Label30.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label30.Location = New System.Drawing.Point(404, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(47, 13)
        Me.Label30.TabIndex = 287
        Me.Label30.Text = "NIVEAU"
        '
        'TextBox_ID_BAT
        '
        Me.TextBox_ID_BAT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_BAT.Location = New System.Drawing.Point(327, 32)
        Me.TextBox_ID_BAT.Name = "TextBox_ID_BAT"
        Me.TextBox_ID_BAT.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_BAT.TabIndex = 286
        '
        'Label29
        '
        Me.Label29.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label29.AutoSize = True
        Me.Label29.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label29.Location = New System.Drawing.Point(327, 16)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(28, 13)
        Me.Label29.TabIndex = 285
        Me.Label29.Text = "BAT"
        '
        'TextBox_ID_LOT
        '
        Me.TextBox_ID_LOT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_LOT.Location = New System.Drawing.Point(254, 32)
        Me.TextBox_ID_LOT.Name = "TextBox_ID_LOT"
        Me.TextBox_ID_LOT.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_LOT.TabIndex = 284
        '
        'Label28
        '
        Me.Label28.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label28.AutoSize = True
        Me.Label28.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label28.Location = New System.Drawing.Point(254, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(28, 13)
        Me.Label28.TabIndex = 283
        Me.Label28.Text = "LOT"
        '
        'TextBox_ID_PHASE
        '
        Me.TextBox_ID_PHASE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_PHASE.Location = New System.Drawing.Point(177, 32)
        Me.TextBox_ID_PHASE.Name = "TextBox_ID_PHASE"
        Me.TextBox_ID_PHASE.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_PHASE.TabIndex = 282
        '
        'Label26
        '
        Me.Label26.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label26.AutoSize = True
        Me.Label26.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label26.Location = New System.Drawing.Point(177, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(43, 13)
        Me.Label26.TabIndex = 281
        Me.Label26.Text = "PHASE"
        '
        'TextBox_ID_EMETTEUR
        '
        Me.TextBox_ID_EMETTEUR.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_EMETTEUR.Location = New System.Drawing.Point(100, 32)
        Me.TextBox_ID_EMETTEUR.Name = "TextBox_ID_EMETTEUR"
        Me.TextBox_ID_EMETTEUR.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_EMETTEUR.TabIndex = 280
        '
        'Label21
        '
        Me.Label21.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label21.AutoSize = True
        Me.Label21.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label21.Location = New System.Drawing.Point(100, 16)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(67, 13)
        Me.Label21.TabIndex = 279
        Me.Label21.Text = "EMETTEUR"
        '
        'TextBox_ID_AFFAIRE
        '
        Me.TextBox_ID_AFFAIRE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ID_AFFAIRE.Location = New System.Drawing.Point(23, 32)
        Me.TextBox_ID_AFFAIRE.Name = "TextBox_ID_AFFAIRE"
        Me.TextBox_ID_AFFAIRE.Size = New System.Drawing.Size(71, 20)
        Me.TextBox_ID_AFFAIRE.TabIndex = 278
        '
        'Label15
        '
        Me.Label15.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label15.AutoSize = True
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(23, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(51, 13)
        Me.Label15.TabIndex = 273
        Me.Label15.Text = "AFFAIRE"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.TextBox_LARGEUR)
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.TextBox_LONGUEUR)
        Me.GroupBox5.Controls.Add(Me.Label36)
        Me.GroupBox5.Controls.Add(Me.TextBox_FORMAT)
        Me.GroupBox5.Controls.Add(Me.Label37)
        Me.GroupBox5.Controls.Add(Me.TextBox_ECHELLE)
        Me.GroupBox5.Controls.Add(Me.Label27)
        Me.GroupBox5.Location = New System.Drawing.Point(427, 348)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(465, 59)
        Me.GroupBox5.TabIndex = 286
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Format document"
        '
        'TextBox_LARGEUR
        '
        Me.TextBox_LARGEUR.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_LARGEUR.Location = New System.Drawing.Point(349, 33)
        Me.TextBox_LARGEUR.Name = "TextBox_LARGEUR"
        Me.TextBox_LARGEUR.Size = New System.Drawing.Size(116, 20)
        Me.TextBox_LARGEUR.TabIndex = 286
        '
        'Label38
        '
        Me.Label38.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label38.AutoSize = True
        Me.Label38.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label38.Location = New System.Drawing.Point(382, 15)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(43, 13)
        Me.Label38.TabIndex = 285
        Me.Label38.Text = "Largeur"
        '
        'TextBox_LONGUEUR
        '
        Me.TextBox_LONGUEUR.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_LONGUEUR.Location = New System.Drawing.Point(225, 32)
        Me.TextBox_LONGUEUR.Name = "TextBox_LONGUEUR"
        Me.TextBox_LONGUEUR.Size = New System.Drawing.Size(118, 20)
        Me.TextBox_LONGUEUR.TabIndex = 284
        '
        'Label36
        '
        Me.Label36.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label36.AutoSize = True
        Me.Label36.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label36.Location = New System.Drawing.Point(255, 15)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(52, 13)
        Me.Label36.TabIndex = 283
        Me.Label36.Text = "Longueur"
        '
        'TextBox_FORMAT
        '
        Me.TextBox_FORMAT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_FORMAT.Location = New System.Drawing.Point(95, 33)
        Me.TextBox_FORMAT.Name = "TextBox_FORMAT"
        Me.TextBox_FORMAT.Size = New System.Drawing.Size(124, 20)
        Me.TextBox_FORMAT.TabIndex = 282
        '
        'Label37
        '
        Me.Label37.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label37.AutoSize = True
        Me.Label37.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label37.Location = New System.Drawing.Point(133, 17)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(39, 13)
        Me.Label37.TabIndex = 281
        Me.Label37.Text = "Format"
        '
        'TextBox_ECHELLE
        '
        Me.TextBox_ECHELLE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ECHELLE.Location = New System.Drawing.Point(6, 33)
        Me.TextBox_ECHELLE.Name = "TextBox_ECHELLE"
        Me.TextBox_ECHELLE.Size = New System.Drawing.Size(83, 20)
        Me.TextBox_ECHELLE.TabIndex = 278
        '
        'Label27
        '
        Me.Label27.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label27.AutoSize = True
        Me.Label27.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label27.Location = New System.Drawing.Point(27, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(42, 13)
        Me.Label27.TabIndex = 273
        Me.Label27.Text = "Echelle"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.TextBox_Date)
        Me.GroupBox4.Controls.Add(Me.Label35)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.TextBox_IK1_MAX)
        Me.GroupBox4.Controls.Add(Me.TextBox_IK23_MAX)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.TextBox_REGIME_NEUTRE)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.TextBox_DATE_1er_diffusion)
        Me.GroupBox4.Location = New System.Drawing.Point(427, 222)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(465, 119)
        Me.GroupBox4.TabIndex = 285
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " Informations complémentaires"
        '
        'TextBox_Date
        '
        Me.TextBox_Date.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Date.Location = New System.Drawing.Point(304, 95)
        Me.TextBox_Date.Name = "TextBox_Date"
        Me.TextBox_Date.Size = New System.Drawing.Size(145, 20)
        Me.TextBox_Date.TabIndex = 283
        '
        'Label35
        '
        Me.Label35.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label35.AutoSize = True
        Me.Label35.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label35.Location = New System.Drawing.Point(268, 98)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(30, 13)
        Me.Label35.TabIndex = 282
        Me.Label35.Text = "Dâte"
        '
        'Label16
        '
        Me.Label16.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label16.AutoSize = True
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(12, 46)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(57, 13)
        Me.Label16.TabIndex = 274
        Me.Label16.Text = "IK2/3 Max"
        '
        'TextBox_IK1_MAX
        '
        Me.TextBox_IK1_MAX.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_IK1_MAX.Location = New System.Drawing.Point(116, 17)
        Me.TextBox_IK1_MAX.Name = "TextBox_IK1_MAX"
        Me.TextBox_IK1_MAX.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_IK1_MAX.TabIndex = 278
        '
        'TextBox_IK23_MAX
        '
        Me.TextBox_IK23_MAX.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_IK23_MAX.Location = New System.Drawing.Point(116, 43)
        Me.TextBox_IK23_MAX.Name = "TextBox_IK23_MAX"
        Me.TextBox_IK23_MAX.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_IK23_MAX.TabIndex = 279
        '
        'Label17
        '
        Me.Label17.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label17.AutoSize = True
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(12, 72)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(91, 13)
        Me.Label17.TabIndex = 275
        Me.Label17.Text = "Régime de neutre"
        '
        'TextBox_REGIME_NEUTRE
        '
        Me.TextBox_REGIME_NEUTRE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_REGIME_NEUTRE.Location = New System.Drawing.Point(116, 69)
        Me.TextBox_REGIME_NEUTRE.Name = "TextBox_REGIME_NEUTRE"
        Me.TextBox_REGIME_NEUTRE.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_REGIME_NEUTRE.TabIndex = 280
        '
        'Label18
        '
        Me.Label18.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label18.AutoSize = True
        Me.Label18.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label18.Location = New System.Drawing.Point(12, 98)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(90, 13)
        Me.Label18.TabIndex = 276
        Me.Label18.Text = "Dâte 1er diffusion"
        '
        'Label19
        '
        Me.Label19.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label19.AutoSize = True
        Me.Label19.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label19.Location = New System.Drawing.Point(12, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(46, 13)
        Me.Label19.TabIndex = 273
        Me.Label19.Text = "IK1 Max"
        '
        'TextBox_DATE_1er_diffusion
        '
        Me.TextBox_DATE_1er_diffusion.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_DATE_1er_diffusion.Location = New System.Drawing.Point(116, 95)
        Me.TextBox_DATE_1er_diffusion.Name = "TextBox_DATE_1er_diffusion"
        Me.TextBox_DATE_1er_diffusion.Size = New System.Drawing.Size(135, 20)
        Me.TextBox_DATE_1er_diffusion.TabIndex = 281
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label39)
        Me.GroupBox3.Controls.Add(Me.TextBox_FOLIO_SUIVANT)
        Me.GroupBox3.Controls.Add(Me.Label_nom_folio)
        Me.GroupBox3.Controls.Add(Me.TextBox_Nom_du_folio)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.TextBox_DESIGNATION_PLAN_3)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TextBox_NOMBRE_FOLIO)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TextBox_N_PLAN)
        Me.GroupBox3.Controls.Add(Me.TextBox_DESIGNATION_PLAN_1)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TextBox_DESIGNATION_PLAN_2)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.TextBox_REPERE_FOLIO)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Location = New System.Drawing.Point(427, 15)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(465, 201)
        Me.GroupBox3.TabIndex = 281
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Document"
        '
        'Label39
        '
        Me.Label39.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label39.AutoSize = True
        Me.Label39.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label39.Location = New System.Drawing.Point(316, 178)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(73, 13)
        Me.Label39.TabIndex = 290
        Me.Label39.Text = "Folios Suivant"
        '
        'TextBox_FOLIO_SUIVANT
        '
        Me.TextBox_FOLIO_SUIVANT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_FOLIO_SUIVANT.Location = New System.Drawing.Point(395, 175)
        Me.TextBox_FOLIO_SUIVANT.Name = "TextBox_FOLIO_SUIVANT"
        Me.TextBox_FOLIO_SUIVANT.Size = New System.Drawing.Size(54, 20)
        Me.TextBox_FOLIO_SUIVANT.TabIndex = 289
        '
        'Label_nom_folio
        '
        Me.Label_nom_folio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_nom_folio.AutoSize = True
        Me.Label_nom_folio.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label_nom_folio.Location = New System.Drawing.Point(12, 152)
        Me.Label_nom_folio.Name = "Label_nom_folio"
        Me.Label_nom_folio.Size = New System.Drawing.Size(66, 13)
        Me.Label_nom_folio.TabIndex = 287
        Me.Label_nom_folio.Text = "Nom du folio"
        '
        'TextBox_Nom_du_folio
        '
        Me.TextBox_Nom_du_folio.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Nom_du_folio.Location = New System.Drawing.Point(116, 149)
        Me.TextBox_Nom_du_folio.Name = "TextBox_Nom_du_folio"
        Me.TextBox_Nom_du_folio.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_Nom_du_folio.TabIndex = 288
        '
        'Label34
        '
        Me.Label34.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label34.AutoSize = True
        Me.Label34.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label34.Location = New System.Drawing.Point(12, 98)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(72, 13)
        Me.Label34.TabIndex = 285
        Me.Label34.Text = "Désignation 3"
        '
        'TextBox_DESIGNATION_PLAN_3
        '
        Me.TextBox_DESIGNATION_PLAN_3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_DESIGNATION_PLAN_3.Location = New System.Drawing.Point(116, 95)
        Me.TextBox_DESIGNATION_PLAN_3.Name = "TextBox_DESIGNATION_PLAN_3"
        Me.TextBox_DESIGNATION_PLAN_3.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_DESIGNATION_PLAN_3.TabIndex = 286
        '
        'Label14
        '
        Me.Label14.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label14.AutoSize = True
        Me.Label14.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label14.Location = New System.Drawing.Point(189, 178)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(60, 13)
        Me.Label14.TabIndex = 284
        Me.Label14.Text = "Nbre Folios"
        '
        'TextBox_NOMBRE_FOLIO
        '
        Me.TextBox_NOMBRE_FOLIO.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_NOMBRE_FOLIO.Location = New System.Drawing.Point(251, 175)
        Me.TextBox_NOMBRE_FOLIO.Name = "TextBox_NOMBRE_FOLIO"
        Me.TextBox_NOMBRE_FOLIO.Size = New System.Drawing.Size(54, 20)
        Me.TextBox_NOMBRE_FOLIO.TabIndex = 283
        '
        'Label9
        '
        Me.Label9.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label9.AutoSize = True
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(12, 46)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(72, 13)
        Me.Label9.TabIndex = 274
        Me.Label9.Text = "Désignation 1"
        '
        'TextBox_N_PLAN
        '
        Me.TextBox_N_PLAN.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_N_PLAN.Location = New System.Drawing.Point(116, 17)
        Me.TextBox_N_PLAN.Name = "TextBox_N_PLAN"
        Me.TextBox_N_PLAN.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_N_PLAN.TabIndex = 278
        '
        'TextBox_DESIGNATION_PLAN_1
        '
        Me.TextBox_DESIGNATION_PLAN_1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_DESIGNATION_PLAN_1.Location = New System.Drawing.Point(116, 43)
        Me.TextBox_DESIGNATION_PLAN_1.Name = "TextBox_DESIGNATION_PLAN_1"
        Me.TextBox_DESIGNATION_PLAN_1.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_DESIGNATION_PLAN_1.TabIndex = 279
        '
        'Label10
        '
        Me.Label10.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label10.AutoSize = True
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(12, 72)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 275
        Me.Label10.Text = "Désignation 2"
        '
        'TextBox_DESIGNATION_PLAN_2
        '
        Me.TextBox_DESIGNATION_PLAN_2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_DESIGNATION_PLAN_2.Location = New System.Drawing.Point(116, 69)
        Me.TextBox_DESIGNATION_PLAN_2.Name = "TextBox_DESIGNATION_PLAN_2"
        Me.TextBox_DESIGNATION_PLAN_2.Size = New System.Drawing.Size(333, 20)
        Me.TextBox_DESIGNATION_PLAN_2.TabIndex = 280
        '
        'Label12
        '
        Me.Label12.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label12.AutoSize = True
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(12, 20)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 13)
        Me.Label12.TabIndex = 273
        Me.Label12.Text = "N° Plan"
        '
        'TextBox_REPERE_FOLIO
        '
        Me.TextBox_REPERE_FOLIO.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_REPERE_FOLIO.Location = New System.Drawing.Point(116, 175)
        Me.TextBox_REPERE_FOLIO.Name = "TextBox_REPERE_FOLIO"
        Me.TextBox_REPERE_FOLIO.Size = New System.Drawing.Size(67, 20)
        Me.TextBox_REPERE_FOLIO.TabIndex = 282
        '
        'Label13
        '
        Me.Label13.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label13.AutoSize = True
        Me.Label13.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label13.Location = New System.Drawing.Point(12, 175)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(72, 13)
        Me.Label13.TabIndex = 277
        Me.Label13.Text = "Repère Folios"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TextBox_NUM_AFFAIRE)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.TextBox_AFFAIRE1)
        Me.GroupBox2.Controls.Add(Me.TextBox_AFFAIRE2)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TextBox_AFFAIRE3)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(16, 280)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(391, 127)
        Me.GroupBox2.TabIndex = 280
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Affaire"
        '
        'Label8
        '
        Me.Label8.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label8.AutoSize = True
        Me.Label8.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label8.Location = New System.Drawing.Point(6, 100)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 13)
        Me.Label8.TabIndex = 271
        Me.Label8.Text = "N° d’Affaire"
        '
        'TextBox_NUM_AFFAIRE
        '
        Me.TextBox_NUM_AFFAIRE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_NUM_AFFAIRE.Location = New System.Drawing.Point(130, 97)
        Me.TextBox_NUM_AFFAIRE.Name = "TextBox_NUM_AFFAIRE"
        Me.TextBox_NUM_AFFAIRE.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_NUM_AFFAIRE.TabIndex = 272
        '
        'Label4
        '
        Me.Label4.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label4.AutoSize = True
        Me.Label4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label4.Location = New System.Drawing.Point(6, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(112, 13)
        Me.Label4.TabIndex = 261
        Me.Label4.Text = "Sous-titre de l’affaire 1"
        '
        'TextBox_AFFAIRE1
        '
        Me.TextBox_AFFAIRE1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_AFFAIRE1.Location = New System.Drawing.Point(130, 19)
        Me.TextBox_AFFAIRE1.Name = "TextBox_AFFAIRE1"
        Me.TextBox_AFFAIRE1.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_AFFAIRE1.TabIndex = 268
        '
        'TextBox_AFFAIRE2
        '
        Me.TextBox_AFFAIRE2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_AFFAIRE2.Location = New System.Drawing.Point(130, 45)
        Me.TextBox_AFFAIRE2.Name = "TextBox_AFFAIRE2"
        Me.TextBox_AFFAIRE2.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_AFFAIRE2.TabIndex = 269
        '
        'Label6
        '
        Me.Label6.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label6.AutoSize = True
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(6, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 13)
        Me.Label6.TabIndex = 262
        Me.Label6.Text = "Sous-titre de l’affaire 2"
        '
        'TextBox_AFFAIRE3
        '
        Me.TextBox_AFFAIRE3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_AFFAIRE3.Location = New System.Drawing.Point(130, 71)
        Me.TextBox_AFFAIRE3.Name = "TextBox_AFFAIRE3"
        Me.TextBox_AFFAIRE3.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_AFFAIRE3.TabIndex = 270
        '
        'Label7
        '
        Me.Label7.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label7.AutoSize = True
        Me.Label7.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label7.Location = New System.Drawing.Point(6, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 13)
        Me.Label7.TabIndex = 260
        Me.Label7.Text = "Titre de l’affaire"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TextBox_CLIENT1)
        Me.GroupBox1.Controls.Add(Me.TextBox_CLIENT2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TextBox_CLIENT3)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 176)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(391, 98)
        Me.GroupBox1.TabIndex = 279
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Client"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label1.AutoSize = True
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(6, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(42, 13)
        Me.Label1.TabIndex = 261
        Me.Label1.Text = "Client 2"
        '
        'TextBox_CLIENT1
        '
        Me.TextBox_CLIENT1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_CLIENT1.Location = New System.Drawing.Point(130, 19)
        Me.TextBox_CLIENT1.Name = "TextBox_CLIENT1"
        Me.TextBox_CLIENT1.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_CLIENT1.TabIndex = 268
        '
        'TextBox_CLIENT2
        '
        Me.TextBox_CLIENT2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_CLIENT2.Location = New System.Drawing.Point(130, 45)
        Me.TextBox_CLIENT2.Name = "TextBox_CLIENT2"
        Me.TextBox_CLIENT2.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_CLIENT2.TabIndex = 269
        '
        'Label3
        '
        Me.Label3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label3.AutoSize = True
        Me.Label3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label3.Location = New System.Drawing.Point(6, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 262
        Me.Label3.Text = "Client 3"
        '
        'TextBox_CLIENT3
        '
        Me.TextBox_CLIENT3.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_CLIENT3.Location = New System.Drawing.Point(130, 71)
        Me.TextBox_CLIENT3.Name = "TextBox_CLIENT3"
        Me.TextBox_CLIENT3.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_CLIENT3.TabIndex = 270
        '
        'Label5
        '
        Me.Label5.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label5.AutoSize = True
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(6, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(42, 13)
        Me.Label5.TabIndex = 260
        Me.Label5.Text = "Client 1"
        '
        'Société
        '
        Me.Société.Controls.Add(Me.Label25)
        Me.Société.Controls.Add(Me.TextBox_Nom_societe)
        Me.Société.Controls.Add(Me.TextBox_ADRESSE)
        Me.Société.Controls.Add(Me.Label24)
        Me.Société.Controls.Add(Me.TextBox_CODE_POSTAL_VILLE)
        Me.Société.Controls.Add(Me.Label23)
        Me.Société.Controls.Add(Me.Label20)
        Me.Société.Controls.Add(Me.TextBox_MAIL)
        Me.Société.Controls.Add(Me.TextBox_CONTACT)
        Me.Société.Controls.Add(Me.Label22)
        Me.Société.Location = New System.Drawing.Point(16, 15)
        Me.Société.Name = "Société"
        Me.Société.Size = New System.Drawing.Size(391, 155)
        Me.Société.TabIndex = 278
        Me.Société.TabStop = False
        Me.Société.Text = "Société"
        '
        'Label25
        '
        Me.Label25.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label25.AutoSize = True
        Me.Label25.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label25.Location = New System.Drawing.Point(6, 49)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(45, 13)
        Me.Label25.TabIndex = 261
        Me.Label25.Text = "Adresse"
        '
        'TextBox_Nom_societe
        '
        Me.TextBox_Nom_societe.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_Nom_societe.Location = New System.Drawing.Point(130, 20)
        Me.TextBox_Nom_societe.Name = "TextBox_Nom_societe"
        Me.TextBox_Nom_societe.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_Nom_societe.TabIndex = 268
        '
        'TextBox_ADRESSE
        '
        Me.TextBox_ADRESSE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_ADRESSE.Location = New System.Drawing.Point(130, 46)
        Me.TextBox_ADRESSE.Name = "TextBox_ADRESSE"
        Me.TextBox_ADRESSE.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_ADRESSE.TabIndex = 269
        '
        'Label24
        '
        Me.Label24.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label24.AutoSize = True
        Me.Label24.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label24.Location = New System.Drawing.Point(6, 75)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(96, 13)
        Me.Label24.TabIndex = 262
        Me.Label24.Text = "Code postal et ville"
        '
        'TextBox_CODE_POSTAL_VILLE
        '
        Me.TextBox_CODE_POSTAL_VILLE.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_CODE_POSTAL_VILLE.Location = New System.Drawing.Point(130, 72)
        Me.TextBox_CODE_POSTAL_VILLE.Name = "TextBox_CODE_POSTAL_VILLE"
        Me.TextBox_CODE_POSTAL_VILLE.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_CODE_POSTAL_VILLE.TabIndex = 270
        '
        'Label23
        '
        Me.Label23.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label23.AutoSize = True
        Me.Label23.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label23.Location = New System.Drawing.Point(6, 101)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(44, 13)
        Me.Label23.TabIndex = 263
        Me.Label23.Text = "Contact"
        '
        'Label20
        '
        Me.Label20.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label20.AutoSize = True
        Me.Label20.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label20.Location = New System.Drawing.Point(6, 23)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(108, 13)
        Me.Label20.TabIndex = 260
        Me.Label20.Text = "Nom de votre société"
        '
        'TextBox_MAIL
        '
        Me.TextBox_MAIL.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_MAIL.Location = New System.Drawing.Point(130, 124)
        Me.TextBox_MAIL.Name = "TextBox_MAIL"
        Me.TextBox_MAIL.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_MAIL.TabIndex = 272
        '
        'TextBox_CONTACT
        '
        Me.TextBox_CONTACT.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.TextBox_CONTACT.Location = New System.Drawing.Point(130, 98)
        Me.TextBox_CONTACT.Name = "TextBox_CONTACT"
        Me.TextBox_CONTACT.Size = New System.Drawing.Size(252, 20)
        Me.TextBox_CONTACT.TabIndex = 271
        '
        'Label22
        '
        Me.Label22.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label22.AutoSize = True
        Me.Label22.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label22.Location = New System.Drawing.Point(6, 127)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(26, 13)
        Me.Label22.TabIndex = 264
        Me.Label22.Text = "Mail" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.DataGridView_Indice)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(896, 612)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Indice de révision"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'DataGridView_Indice
        '
        Me.DataGridView_Indice.AllowUserToAddRows = False
        Me.DataGridView_Indice.AllowUserToDeleteRows = False
        Me.DataGridView_Indice.AllowUserToResizeColumns = False
        Me.DataGridView_Indice.AllowUserToResizeRows = False
        Me.DataGridView_Indice.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_Indice.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Indice, Me.Column_Date, Me.Column_Description_Indice, Me.Column_Dessiné, Me.Column_Verifié, Me.Column_Approuvé})
        Me.DataGridView_Indice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_Indice.Location = New System.Drawing.Point(3, 3)
        Me.DataGridView_Indice.Name = "DataGridView_Indice"
        Me.DataGridView_Indice.RowHeadersVisible = False
        Me.DataGridView_Indice.Size = New System.Drawing.Size(890, 606)
        Me.DataGridView_Indice.TabIndex = 263
        '
        'Column_Indice
        '
        Me.Column_Indice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column_Indice.HeaderText = "Indice"
        Me.Column_Indice.Name = "Column_Indice"
        Me.Column_Indice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Indice.Width = 42
        '
        'Column_Date
        '
        Me.Column_Date.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column_Date.HeaderText = "Date"
        Me.Column_Date.Name = "Column_Date"
        Me.Column_Date.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Date.Width = 36
        '
        'Column_Description_Indice
        '
        Me.Column_Description_Indice.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_Description_Indice.HeaderText = "Description"
        Me.Column_Description_Indice.MinimumWidth = 85
        Me.Column_Description_Indice.Name = "Column_Description_Indice"
        Me.Column_Description_Indice.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column_Dessiné
        '
        Me.Column_Dessiné.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column_Dessiné.HeaderText = "Dessiné Par"
        Me.Column_Dessiné.Name = "Column_Dessiné"
        Me.Column_Dessiné.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Dessiné.Width = 70
        '
        'Column_Verifié
        '
        Me.Column_Verifié.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column_Verifié.HeaderText = "Vérifié Par"
        Me.Column_Verifié.Name = "Column_Verifié"
        Me.Column_Verifié.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Verifié.Width = 61
        '
        'Column_Approuvé
        '
        Me.Column_Approuvé.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.Column_Approuvé.HeaderText = "Approuvé Par"
        Me.Column_Approuvé.Name = "Column_Approuvé"
        Me.Column_Approuvé.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column_Approuvé.Width = 78
        '
        'TabPageParametre
        '
        Me.TabPageParametre.Controls.Add(Me.SplitContainer3)
        Me.TabPageParametre.Location = New System.Drawing.Point(4, 22)
        Me.TabPageParametre.Name = "TabPageParametre"
        Me.TabPageParametre.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageParametre.Size = New System.Drawing.Size(896, 612)
        Me.TabPageParametre.TabIndex = 2
        Me.TabPageParametre.Text = "Paramétres"
        Me.TabPageParametre.UseVisualStyleBackColor = True
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer3.Name = "SplitContainer3"
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer3.Panel1.Controls.Add(Me.ToolStrip_MENU_PLugins)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.SplitContainer5)
        Me.SplitContainer3.Panel2.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer3.Size = New System.Drawing.Size(890, 606)
        Me.SplitContainer3.SplitterDistance = 296
        Me.SplitContainer3.TabIndex = 0
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 30)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TreeView_Blocs)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.Label2)
        Me.SplitContainer4.Panel2.Controls.Add(Me.NumericUpDown_Option_pourcentage)
        Me.SplitContainer4.Panel2.Controls.Add(Me.ToolStrip3)
        Me.SplitContainer4.Size = New System.Drawing.Size(296, 576)
        Me.SplitContainer4.SplitterDistance = 333
        Me.SplitContainer4.TabIndex = 3
        '
        'TreeView_Blocs
        '
        Me.TreeView_Blocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView_Blocs.Location = New System.Drawing.Point(0, 0)
        Me.TreeView_Blocs.Name = "TreeView_Blocs"
        Me.TreeView_Blocs.Size = New System.Drawing.Size(296, 333)
        Me.TreeView_Blocs.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(22, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(253, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Pourcentage présentation appliqué à la présentation"
        '
        'NumericUpDown_Option_pourcentage
        '
        Me.NumericUpDown_Option_pourcentage.Location = New System.Drawing.Point(25, 60)
        Me.NumericUpDown_Option_pourcentage.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Option_pourcentage.Name = "NumericUpDown_Option_pourcentage"
        Me.NumericUpDown_Option_pourcentage.Size = New System.Drawing.Size(120, 20)
        Me.NumericUpDown_Option_pourcentage.TabIndex = 4
        Me.NumericUpDown_Option_pourcentage.Tag = ""
        Me.NumericUpDown_Option_pourcentage.Value = New Decimal(New Integer() {98, 0, 0, 0})
        '
        'ToolStrip3
        '
        Me.ToolStrip3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel3, Me.ToolStripSeparator8})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(296, 30)
        Me.ToolStrip3.TabIndex = 3
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.Image = CType(resources.GetObject("ToolStripLabel3.Image"), System.Drawing.Image)
        Me.ToolStripLabel3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel3.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.Size = New System.Drawing.Size(65, 16)
        Me.ToolStripLabel3.Text = "Options"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 30)
        '
        'ToolStrip_MENU_PLugins
        '
        Me.ToolStrip_MENU_PLugins.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip_MENU_PLugins.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_MENU_PLugins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripSeparator6})
        Me.ToolStrip_MENU_PLugins.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_MENU_PLugins.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip_MENU_PLugins.Name = "ToolStrip_MENU_PLugins"
        Me.ToolStrip_MENU_PLugins.Size = New System.Drawing.Size(296, 30)
        Me.ToolStrip_MENU_PLugins.TabIndex = 2
        Me.ToolStrip_MENU_PLugins.Text = "ToolStrip3"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = CType(resources.GetObject("ToolStripLabel1.Image"), System.Drawing.Image)
        Me.ToolStripLabel1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(258, 16)
        Me.ToolStripLabel1.Text = "Les blocs du dessin ( faire un glisser déposé )"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 30)
        '
        'SplitContainer5
        '
        Me.SplitContainer5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer5.Location = New System.Drawing.Point(0, 37)
        Me.SplitContainer5.Name = "SplitContainer5"
        Me.SplitContainer5.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer5.Panel1
        '
        Me.SplitContainer5.Panel1.Controls.Add(Me.DataGridView_mes_cartouches)
        '
        'SplitContainer5.Panel2
        '
        Me.SplitContainer5.Panel2.Controls.Add(Me.RichTextBox_Liste_bloc)
        Me.SplitContainer5.Panel2.Controls.Add(Me.ToolStrip4)
        Me.SplitContainer5.Size = New System.Drawing.Size(590, 569)
        Me.SplitContainer5.SplitterDistance = 284
        Me.SplitContainer5.TabIndex = 5
        '
        'DataGridView_mes_cartouches
        '
        Me.DataGridView_mes_cartouches.AllowDrop = True
        Me.DataGridView_mes_cartouches.AllowUserToAddRows = False
        Me.DataGridView_mes_cartouches.AllowUserToDeleteRows = False
        Me.DataGridView_mes_cartouches.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView_mes_cartouches.BackgroundColor = System.Drawing.SystemColors.Control
        Me.DataGridView_mes_cartouches.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_mes_cartouches.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_Valeurs_DRANERO, Me.Column_Correspondance_Variables, Me.Column_Vos_attributs})
        Me.DataGridView_mes_cartouches.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_mes_cartouches.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_mes_cartouches.Name = "DataGridView_mes_cartouches"
        Me.DataGridView_mes_cartouches.RowHeadersVisible = False
        Me.DataGridView_mes_cartouches.Size = New System.Drawing.Size(590, 284)
        Me.DataGridView_mes_cartouches.TabIndex = 4
        '
        'Column_Valeurs_DRANERO
        '
        Me.Column_Valeurs_DRANERO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column_Valeurs_DRANERO.HeaderText = "Valeur"
        Me.Column_Valeurs_DRANERO.Name = "Column_Valeurs_DRANERO"
        Me.Column_Valeurs_DRANERO.ReadOnly = True
        '
        'Column_Correspondance_Variables
        '
        Me.Column_Correspondance_Variables.HeaderText = "Column_Correspondance_Variables"
        Me.Column_Correspondance_Variables.Name = "Column_Correspondance_Variables"
        Me.Column_Correspondance_Variables.ReadOnly = True
        Me.Column_Correspondance_Variables.Visible = False
        '
        'Column_Vos_attributs
        '
        Me.Column_Vos_attributs.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column_Vos_attributs.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column_Vos_attributs.HeaderText = "Vos attributs"
        Me.Column_Vos_attributs.Name = "Column_Vos_attributs"
        '
        'RichTextBox_Liste_bloc
        '
        Me.RichTextBox_Liste_bloc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Liste_bloc.Location = New System.Drawing.Point(0, 30)
        Me.RichTextBox_Liste_bloc.Name = "RichTextBox_Liste_bloc"
        Me.RichTextBox_Liste_bloc.Size = New System.Drawing.Size(590, 251)
        Me.RichTextBox_Liste_bloc.TabIndex = 5
        Me.RichTextBox_Liste_bloc.Text = ""
        '
        'ToolStrip4
        '
        Me.ToolStrip4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip4.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel4, Me.ToolStripSeparator9})
        Me.ToolStrip4.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip4.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(590, 30)
        Me.ToolStrip4.TabIndex = 4
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.Image = CType(resources.GetObject("ToolStripLabel4.Image"), System.Drawing.Image)
        Me.ToolStripLabel4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel4.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(77, 16)
        Me.ToolStripLabel4.Text = "Les blocs :"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 30)
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel2, Me.ToolStripSeparator5, Me.ToolStripButton_save_fichier_IA, Me.ToolStripSeparator7, Me.ToolStripTextBox_rechercher_Paramétre, Me.ToolStripButton_Annuler_recherche})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip2.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(590, 37)
        Me.ToolStrip2.TabIndex = 3
        Me.ToolStrip2.Text = "Correspondances attributs"
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Image = CType(resources.GetObject("ToolStripLabel2.Image"), System.Drawing.Image)
        Me.ToolStripLabel2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(137, 23)
        Me.ToolStripLabel2.Text = "La correspondances : "
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton_save_fichier_IA
        '
        Me.ToolStripButton_save_fichier_IA.Image = CType(resources.GetObject("ToolStripButton_save_fichier_IA.Image"), System.Drawing.Image)
        Me.ToolStripButton_save_fichier_IA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_save_fichier_IA.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_save_fichier_IA.Name = "ToolStripButton_save_fichier_IA"
        Me.ToolStripButton_save_fichier_IA.Size = New System.Drawing.Size(83, 23)
        Me.ToolStripButton_save_fichier_IA.Text = "Enregistrer"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripTextBox_rechercher_Paramétre
        '
        Me.ToolStripTextBox_rechercher_Paramétre.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox_rechercher_Paramétre.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripTextBox_rechercher_Paramétre.Name = "ToolStripTextBox_rechercher_Paramétre"
        Me.ToolStripTextBox_rechercher_Paramétre.Size = New System.Drawing.Size(139, 23)
        Me.ToolStripTextBox_rechercher_Paramétre.TextBox.MinimumSize = New System.Drawing.Size(139, 0)
        '
        'ToolStripButton_Annuler_recherche
        '
        Me.ToolStripButton_Annuler_recherche.Image = CType(resources.GetObject("ToolStripButton_Annuler_recherche.Image"), System.Drawing.Image)
        Me.ToolStripButton_Annuler_recherche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Annuler_recherche.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_Annuler_recherche.Name = "ToolStripButton_Annuler_recherche"
        Me.ToolStripButton_Annuler_recherche.Size = New System.Drawing.Size(23, 23)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.CheckedListBox_Cartouches)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip_Menu_DWG)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TabControl1)
        Me.SplitContainer1.Size = New System.Drawing.Size(1237, 653)
        Me.SplitContainer1.SplitterDistance = 322
        Me.SplitContainer1.TabIndex = 276
        '
        'CheckedListBox_Cartouches
        '
        Me.CheckedListBox_Cartouches.CheckOnClick = True
        Me.CheckedListBox_Cartouches.FormattingEnabled = True
        Me.CheckedListBox_Cartouches.Location = New System.Drawing.Point(12, 34)
        Me.CheckedListBox_Cartouches.Name = "CheckedListBox_Cartouches"
        Me.CheckedListBox_Cartouches.Size = New System.Drawing.Size(307, 604)
        Me.CheckedListBox_Cartouches.TabIndex = 3
        '
        'ToolStrip_Menu_DWG
        '
        Me.ToolStrip_Menu_DWG.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip_Menu_DWG.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Menu_DWG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.ToolStripButton_Les_plugins, Me.ToolStripSeparator1, Me.ToolStripButton_cocher_cartouche, Me.ToolStripButton_décocher_cartouche, Me.ToolStripDropDownButton1})
        Me.ToolStrip_Menu_DWG.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_Menu_DWG.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip_Menu_DWG.Name = "ToolStrip_Menu_DWG"
        Me.ToolStrip_Menu_DWG.Size = New System.Drawing.Size(322, 30)
        Me.ToolStrip_Menu_DWG.TabIndex = 2
        Me.ToolStrip_Menu_DWG.Text = "ToolStrip2"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 30)
        '
        'ToolStripButton_Les_plugins
        '
        Me.ToolStripButton_Les_plugins.Image = CType(resources.GetObject("ToolStripButton_Les_plugins.Image"), System.Drawing.Image)
        Me.ToolStripButton_Les_plugins.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Les_plugins.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_Les_plugins.Name = "ToolStripButton_Les_plugins"
        Me.ToolStripButton_Les_plugins.Size = New System.Drawing.Size(101, 16)
        Me.ToolStripButton_Les_plugins.Text = "Les cartouches"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
        '
        'ToolStripButton_cocher_cartouche
        '
        Me.ToolStripButton_cocher_cartouche.Image = CType(resources.GetObject("ToolStripButton_cocher_cartouche.Image"), System.Drawing.Image)
        Me.ToolStripButton_cocher_cartouche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_cocher_cartouche.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButton_cocher_cartouche.Name = "ToolStripButton_cocher_cartouche"
        Me.ToolStripButton_cocher_cartouche.Size = New System.Drawing.Size(68, 30)
        Me.ToolStripButton_cocher_cartouche.Text = "Cocher "
        '
        'ToolStripButton_décocher_cartouche
        '
        Me.ToolStripButton_décocher_cartouche.Image = CType(resources.GetObject("ToolStripButton_décocher_cartouche.Image"), System.Drawing.Image)
        Me.ToolStripButton_décocher_cartouche.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_décocher_cartouche.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripButton_décocher_cartouche.Name = "ToolStripButton_décocher_cartouche"
        Me.ToolStripButton_décocher_cartouche.Size = New System.Drawing.Size(80, 30)
        Me.ToolStripButton_décocher_cartouche.Text = "Décocher "
        '
        'ToolStripDropDownButton1
        '
        Me.ToolStripDropDownButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SélectionneUniqueToolStripMenuItem})
        Me.ToolStripDropDownButton1.Image = CType(resources.GetObject("ToolStripDropDownButton1.Image"), System.Drawing.Image)
        Me.ToolStripDropDownButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDropDownButton1.Name = "ToolStripDropDownButton1"
        Me.ToolStripDropDownButton1.Size = New System.Drawing.Size(73, 20)
        Me.ToolStripDropDownButton1.Text = "Option"
        '
        'SélectionneUniqueToolStripMenuItem
        '
        Me.SélectionneUniqueToolStripMenuItem.CheckOnClick = True
        Me.SélectionneUniqueToolStripMenuItem.Name = "SélectionneUniqueToolStripMenuItem"
        Me.SélectionneUniqueToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.SélectionneUniqueToolStripMenuItem.Text = "Sélection Unique"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.SplitContainer1)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer6)
        Me.SplitContainer2.Size = New System.Drawing.Size(1237, 887)
        Me.SplitContainer2.SplitterDistance = 653
        Me.SplitContainer2.TabIndex = 277
        '
        'SplitContainer6
        '
        Me.SplitContainer6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer6.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer6.Name = "SplitContainer6"
        '
        'SplitContainer6.Panel1
        '
        Me.SplitContainer6.Panel1.Controls.Add(Me.PictureBox_button_afficher_DWG)
        '
        'SplitContainer6.Panel2
        '
        Me.SplitContainer6.Panel2.Controls.Add(Me.RichTextBox_Info_Commande_2)
        Me.SplitContainer6.Size = New System.Drawing.Size(1237, 230)
        Me.SplitContainer6.SplitterDistance = 209
        Me.SplitContainer6.TabIndex = 27
        '
        'PictureBox_button_afficher_DWG
        '
        Me.PictureBox_button_afficher_DWG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_button_afficher_DWG.Image = CType(resources.GetObject("PictureBox_button_afficher_DWG.Image"), System.Drawing.Image)
        Me.PictureBox_button_afficher_DWG.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_button_afficher_DWG.Name = "PictureBox_button_afficher_DWG"
        Me.PictureBox_button_afficher_DWG.Size = New System.Drawing.Size(209, 230)
        Me.PictureBox_button_afficher_DWG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_button_afficher_DWG.TabIndex = 1
        Me.PictureBox_button_afficher_DWG.TabStop = False
        '
        'RichTextBox_Info_Commande_2
        '
        Me.RichTextBox_Info_Commande_2.BackColor = System.Drawing.SystemColors.Menu
        Me.RichTextBox_Info_Commande_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Info_Commande_2.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox_Info_Commande_2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RichTextBox_Info_Commande_2.Name = "RichTextBox_Info_Commande_2"
        Me.RichTextBox_Info_Commande_2.Size = New System.Drawing.Size(1024, 230)
        Me.RichTextBox_Info_Commande_2.TabIndex = 26
        Me.RichTextBox_Info_Commande_2.Text = "Informations execution plugin :////////////////// En Attente ////////////////// "
        '
        'Form_Dossier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1237, 887)
        Me.Controls.Add(Me.SplitContainer2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Dossier"
        Me.Text = "DRANERO-AppliCAD - Dossier"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Société.ResumeLayout(False)
        Me.Société.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.DataGridView_Indice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageParametre.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        Me.SplitContainer4.Panel2.PerformLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        CType(Me.NumericUpDown_Option_pourcentage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.ToolStrip_MENU_PLugins.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.PerformLayout()
        Me.SplitContainer5.Panel1.ResumeLayout(False)
        Me.SplitContainer5.Panel2.ResumeLayout(False)
        Me.SplitContainer5.Panel2.PerformLayout()
        CType(Me.SplitContainer5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer5.ResumeLayout(False)
        CType(Me.DataGridView_mes_cartouches, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ToolStrip_Menu_DWG.ResumeLayout(False)
        Me.ToolStrip_Menu_DWG.PerformLayout()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.SplitContainer6.Panel1.ResumeLayout(False)
        Me.SplitContainer6.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer6.ResumeLayout(False)
        CType(Me.PictureBox_button_afficher_DWG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
