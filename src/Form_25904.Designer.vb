Partial Class Form_25904
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_25904))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TreeView_TENANT = New System.Windows.Forms.TreeView()
        Me.ImageList_ICONE = New System.Windows.Forms.ImageList(Me.components)
        Me.PictureBox_button_afficher_DWG = New System.Windows.Forms.PictureBox()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel8 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBox_Hauteur_BAT = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_bloc_echelle_DWG = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip_Menu_DWG = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ouvrir_un_fichier_IA = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripDropDownButton()
        Me.CréerLesPolylignesEntreLeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DataGridView_BD1 = New System.Windows.Forms.DataGridView()
        Me.ContextMenuStrip_clique_droit__DWG1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel3 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel5 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel6 = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel7 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator22 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel9 = New System.Windows.Forms.ToolStripLabel()
        Me.RichTextBox_Info_Commande_2 = New System.Windows.Forms.RichTextBox()
        Me.ToolStrip_Attributs_blocs = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.EnregistrerToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Tailes_colonne = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_BD2_Exporter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_BD2_Importer_Excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_mise_a_jour_excel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel4 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripTextBox_rechercher_Plugins = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator43 = New System.Windows.Forms.ToolStripSeparator()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.RichTextBox_les_blocs = New System.Windows.Forms.RichTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolStrip_MENU_PLugins = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_SAve = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_exporter = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_importer = New System.Windows.Forms.ToolStripButton()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.PictureBox_button_afficher_DWG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip2.SuspendLayout()
        Me.ToolStrip_Menu_DWG.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.DataGridView_BD1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip_clique_droit__DWG1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip_Attributs_blocs.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.ToolStrip_MENU_PLugins.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1255, 640)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.SplitContainer2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(1247, 614)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Logiciel"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Panel2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip2)
        Me.SplitContainer2.Panel1.Controls.Add(Me.ToolStrip_Menu_DWG)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer1)
        Me.SplitContainer2.Panel2.Controls.Add(Me.ToolStrip_Attributs_blocs)
        Me.SplitContainer2.Size = New System.Drawing.Size(1241, 608)
        Me.SplitContainer2.SplitterDistance = 293
        Me.SplitContainer2.TabIndex = 158
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.SplitContainer3)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(0, 29)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(293, 554)
        Me.Panel2.TabIndex = 349
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer3.IsSplitterFixed = True
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TreeView_TENANT)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.PictureBox_button_afficher_DWG)
        Me.SplitContainer3.Size = New System.Drawing.Size(293, 554)
        Me.SplitContainer3.SplitterDistance = 433
        Me.SplitContainer3.TabIndex = 23
        '
        'TreeView_TENANT
        '
        Me.TreeView_TENANT.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TreeView_TENANT.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TreeView_TENANT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView_TENANT.ImageIndex = 0
        Me.TreeView_TENANT.ImageList = Me.ImageList_ICONE
        Me.TreeView_TENANT.ItemHeight = 40
        Me.TreeView_TENANT.Location = New System.Drawing.Point(0, 0)
        Me.TreeView_TENANT.Margin = New System.Windows.Forms.Padding(4, 2, 4, 2)
        Me.TreeView_TENANT.Name = "TreeView_TENANT"
        Me.TreeView_TENANT.SelectedImageIndex = 0
        Me.TreeView_TENANT.Size = New System.Drawing.Size(293, 433)
        Me.TreeView_TENANT.TabIndex = 22
        '
        'ImageList_ICONE
        '
        Me.ImageList_ICONE.ImageStream = CType(resources.GetObject("ImageList_ICONE.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList_ICONE.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList_ICONE.Images.SetKeyName(0, "profession (1).png")
        Me.ImageList_ICONE.Images.SetKeyName(1, "panneau-electrique (1).png")
        Me.ImageList_ICONE.Images.SetKeyName(2, "boite-ouverte.png")
        Me.ImageList_ICONE.Images.SetKeyName(3, "cable.png")
        '
        'PictureBox_button_afficher_DWG
        '
        Me.PictureBox_button_afficher_DWG.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox_button_afficher_DWG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_button_afficher_DWG.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox_button_afficher_DWG.Image = CType(resources.GetObject("PictureBox_button_afficher_DWG.Image"), System.Drawing.Image)
        Me.PictureBox_button_afficher_DWG.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox_button_afficher_DWG.Name = "PictureBox_button_afficher_DWG"
        Me.PictureBox_button_afficher_DWG.Size = New System.Drawing.Size(293, 117)
        Me.PictureBox_button_afficher_DWG.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_button_afficher_DWG.TabIndex = 0
        Me.PictureBox_button_afficher_DWG.TabStop = False
        '
        'ToolStrip2
        '
        Me.ToolStrip2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator28, Me.ToolStripLabel8, Me.ToolStripTextBox_Hauteur_BAT, Me.ToolStripSeparator23, Me.ToolStripButton_bloc_echelle_DWG})
        Me.ToolStrip2.Location = New System.Drawing.Point(0, 583)
        Me.ToolStrip2.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(293, 25)
        Me.ToolStrip2.TabIndex = 348
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'ToolStripSeparator28
        '
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        Me.ToolStripSeparator28.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripLabel8
        '
        Me.ToolStripLabel8.Name = "ToolStripLabel8"
        Me.ToolStripLabel8.Size = New System.Drawing.Size(101, 22)
        Me.ToolStripLabel8.Text = "Hauteur Bâtiment"
        '
        'ToolStripTextBox_Hauteur_BAT
        '
        Me.ToolStripTextBox_Hauteur_BAT.Enabled = False
        Me.ToolStripTextBox_Hauteur_BAT.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox_Hauteur_BAT.Name = "ToolStripTextBox_Hauteur_BAT"
        Me.ToolStripTextBox_Hauteur_BAT.ReadOnly = True
        Me.ToolStripTextBox_Hauteur_BAT.Size = New System.Drawing.Size(100, 25)
        Me.ToolStripTextBox_Hauteur_BAT.TextBox.MinimumSize = New System.Drawing.Size(100, 0)
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        Me.ToolStripSeparator23.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripButton_bloc_echelle_DWG
        '
        Me.ToolStripButton_bloc_echelle_DWG.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_bloc_echelle_DWG.Image = CType(resources.GetObject("ToolStripButton_bloc_echelle_DWG.Image"), System.Drawing.Image)
        Me.ToolStripButton_bloc_echelle_DWG.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_bloc_echelle_DWG.Name = "ToolStripButton_bloc_echelle_DWG"
        Me.ToolStripButton_bloc_echelle_DWG.Size = New System.Drawing.Size(120, 20)
        Me.ToolStripButton_bloc_echelle_DWG.Text = "Bloc DWG Echelle"
        '
        'ToolStrip_Menu_DWG
        '
        Me.ToolStrip_Menu_DWG.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip_Menu_DWG.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Menu_DWG.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator15, Me.ToolStripButton_ouvrir_un_fichier_IA, Me.ToolStripSeparator2, Me.ToolStripButton5})
        Me.ToolStrip_Menu_DWG.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_Menu_DWG.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip_Menu_DWG.Name = "ToolStrip_Menu_DWG"
        Me.ToolStrip_Menu_DWG.Size = New System.Drawing.Size(293, 29)
        Me.ToolStrip_Menu_DWG.TabIndex = 23
        Me.ToolStrip_Menu_DWG.Text = "ToolStrip2"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 29)
        '
        'ToolStripButton_ouvrir_un_fichier_IA
        '
        Me.ToolStripButton_ouvrir_un_fichier_IA.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_ouvrir_un_fichier_IA.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_ouvrir_un_fichier_IA.Name = "ToolStripButton_ouvrir_un_fichier_IA"
        Me.ToolStripButton_ouvrir_un_fichier_IA.Size = New System.Drawing.Size(65, 15)
        Me.ToolStripButton_ouvrir_un_fichier_IA.Text = "Les filtres : "
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 29)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CréerLesPolylignesEntreLeToolStripMenuItem})
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(67, 26)
        Me.ToolStripButton5.Text = "Outils"
        '
        'CréerLesPolylignesEntreLeToolStripMenuItem
        '
        Me.CréerLesPolylignesEntreLeToolStripMenuItem.Name = "CréerLesPolylignesEntreLeToolStripMenuItem"
        Me.CréerLesPolylignesEntreLeToolStripMenuItem.Size = New System.Drawing.Size(326, 22)
        Me.CréerLesPolylignesEntreLeToolStripMenuItem.Text = "Créer les polylignes entre les blocs et les tenants"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 37)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.ToolStrip1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.RichTextBox_Info_Commande_2)
        Me.SplitContainer1.Size = New System.Drawing.Size(944, 571)
        Me.SplitContainer1.SplitterDistance = 527
        Me.SplitContainer1.TabIndex = 346
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DataGridView_BD1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(944, 490)
        Me.Panel1.TabIndex = 348
        '
        'DataGridView_BD1
        '
        Me.DataGridView_BD1.AllowUserToAddRows = False
        Me.DataGridView_BD1.AllowUserToOrderColumns = True
        Me.DataGridView_BD1.AllowUserToResizeColumns = False
        Me.DataGridView_BD1.AllowUserToResizeRows = False
        Me.DataGridView_BD1.BackgroundColor = System.Drawing.SystemColors.Menu
        Me.DataGridView_BD1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView_BD1.ContextMenuStrip = Me.ContextMenuStrip_clique_droit__DWG1
        Me.DataGridView_BD1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView_BD1.Location = New System.Drawing.Point(0, 0)
        Me.DataGridView_BD1.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.DataGridView_BD1.Name = "DataGridView_BD1"
        Me.DataGridView_BD1.RowHeadersWidth = 51
        Me.DataGridView_BD1.Size = New System.Drawing.Size(944, 490)
        Me.DataGridView_BD1.TabIndex = 346
        '
        'ContextMenuStrip_clique_droit__DWG1
        '
        Me.ContextMenuStrip_clique_droit__DWG1.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.ContextMenuStrip_clique_droit__DWG1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1, Me.PropagerValeurAuxMemesBlocsToolStripMenuItem, Me.ToolStripSeparator6, Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem, Me.ToolStripSeparator20, Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem, Me.ToolStripSeparator21})
        Me.ContextMenuStrip_clique_droit__DWG1.Name = "ContextMenuStrip_clique_droit"
        Me.ContextMenuStrip_clique_droit__DWG1.Size = New System.Drawing.Size(561, 94)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(557, 6)
        '
        'PropagerValeurAuxMemesBlocsToolStripMenuItem
        '
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem.Name = "PropagerValeurAuxMemesBlocsToolStripMenuItem"
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem.Size = New System.Drawing.Size(560, 22)
        Me.PropagerValeurAuxMemesBlocsToolStripMenuItem.Text = "Propager cette valeur aux lignes du même bloc"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(557, 6)
        '
        'SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem
        '
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Name = "SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem"
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Size = New System.Drawing.Size(560, 22)
        Me.SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Text = "Supprimer du tableau les lignes avec cette valeur (aucun impact sur le plan)"
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        Me.ToolStripSeparator20.Size = New System.Drawing.Size(557, 6)
        '
        'SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem
        '
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Name = "SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem"
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Size = New System.Drawing.Size(560, 22)
        Me.SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Text = "Conserver uniquement dans le tableau les lignes avec cette valeur (aucun impact s" &
    "ur le plan)"
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        Me.ToolStripSeparator21.Size = New System.Drawing.Size(557, 6)
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator9, Me.ToolStripLabel2, Me.ToolStripSeparator12, Me.ToolStripLabel3, Me.ToolStripSeparator13, Me.ToolStripLabel5, Me.ToolStripSeparator14, Me.ToolStripLabel6, Me.ToolStripSeparator18, Me.ToolStripLabel7, Me.ToolStripSeparator22, Me.ToolStripLabel9})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 490)
        Me.ToolStrip1.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(944, 37)
        Me.ToolStrip1.TabIndex = 347
        Me.ToolStrip1.Text = "ToolStrip2"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel2.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(58, 23)
        Me.ToolStripLabel2.Text = "Légende :"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel3
        '
        Me.ToolStripLabel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(229, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ToolStripLabel3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripLabel3.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel3.Name = "ToolStripLabel3"
        Me.ToolStripLabel3.ReadOnly = True
        Me.ToolStripLabel3.Size = New System.Drawing.Size(37, 23)
        Me.ToolStripLabel3.Text = "Vidéo"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel5
        '
        Me.ToolStripLabel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ToolStripLabel5.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripLabel5.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel5.Name = "ToolStripLabel5"
        Me.ToolStripLabel5.ReadOnly = True
        Me.ToolStripLabel5.Size = New System.Drawing.Size(27, 23)
        Me.ToolStripLabel5.Text = "CA"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel6
        '
        Me.ToolStripLabel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.ToolStripLabel6.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripLabel6.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel6.Name = "ToolStripLabel6"
        Me.ToolStripLabel6.ReadOnly = True
        Me.ToolStripLabel6.Size = New System.Drawing.Size(54, 23)
        Me.ToolStripLabel6.Text = "Intrusion"
        '
        'ToolStripSeparator18
        '
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        Me.ToolStripSeparator18.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel7
        '
        Me.ToolStripLabel7.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStripLabel7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel7.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel7.Name = "ToolStripLabel7"
        Me.ToolStripLabel7.Size = New System.Drawing.Size(140, 23)
        Me.ToolStripLabel7.Text = "Les tenants sont en gras"
        '
        'ToolStripSeparator22
        '
        Me.ToolStripSeparator22.Name = "ToolStripSeparator22"
        Me.ToolStripSeparator22.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel9
        '
        Me.ToolStripLabel9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel9.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel9.Name = "ToolStripLabel9"
        Me.ToolStripLabel9.Size = New System.Drawing.Size(261, 23)
        Me.ToolStripLabel9.Text = "Long. Estimatif : Hauteur Bât + écart X +  écart Y"
        '
        'RichTextBox_Info_Commande_2
        '
        Me.RichTextBox_Info_Commande_2.BackColor = System.Drawing.SystemColors.Menu
        Me.RichTextBox_Info_Commande_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RichTextBox_Info_Commande_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RichTextBox_Info_Commande_2.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox_Info_Commande_2.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.RichTextBox_Info_Commande_2.Name = "RichTextBox_Info_Commande_2"
        Me.RichTextBox_Info_Commande_2.Size = New System.Drawing.Size(944, 40)
        Me.RichTextBox_Info_Commande_2.TabIndex = 26
        Me.RichTextBox_Info_Commande_2.Text = "Informations execution plugin :" & Global.Microsoft.VisualBasic.ChrW(10) & "////////////////// En Attente ////////////////// "
        '
        'ToolStrip_Attributs_blocs
        '
        Me.ToolStrip_Attributs_blocs.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStrip_Attributs_blocs.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_Attributs_blocs.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator16, Me.EnregistrerToolStripButton, Me.ToolStripSeparator4, Me.ToolStripButton_Tailes_colonne, Me.ToolStripSeparator3, Me.ToolStripButton_BD2_Exporter, Me.ToolStripSeparator7, Me.ToolStripButton_BD2_Importer_Excel, Me.ToolStripSeparator19, Me.ToolStripButton_mise_a_jour_excel, Me.ToolStripSeparator10, Me.ToolStripLabel4, Me.ToolStripTextBox_rechercher_Plugins, Me.ToolStripButton1, Me.ToolStripSeparator43})
        Me.ToolStrip_Attributs_blocs.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip_Attributs_blocs.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip_Attributs_blocs.Name = "ToolStrip_Attributs_blocs"
        Me.ToolStrip_Attributs_blocs.Size = New System.Drawing.Size(944, 37)
        Me.ToolStrip_Attributs_blocs.TabIndex = 344
        Me.ToolStrip_Attributs_blocs.Text = "/"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 37)
        '
        'EnregistrerToolStripButton
        '
        Me.EnregistrerToolStripButton.Image = CType(resources.GetObject("EnregistrerToolStripButton.Image"), System.Drawing.Image)
        Me.EnregistrerToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.EnregistrerToolStripButton.Margin = New System.Windows.Forms.Padding(1, 7, 1, 7)
        Me.EnregistrerToolStripButton.Name = "EnregistrerToolStripButton"
        Me.EnregistrerToolStripButton.Size = New System.Drawing.Size(83, 23)
        Me.EnregistrerToolStripButton.Text = "Enregistrer"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton_Tailes_colonne
        '
        Me.ToolStripButton_Tailes_colonne.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_Tailes_colonne.Image = CType(resources.GetObject("ToolStripButton_Tailes_colonne.Image"), System.Drawing.Image)
        Me.ToolStripButton_Tailes_colonne.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_Tailes_colonne.Name = "ToolStripButton_Tailes_colonne"
        Me.ToolStripButton_Tailes_colonne.Size = New System.Drawing.Size(54, 34)
        Me.ToolStripButton_Tailes_colonne.Text = "Taille"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton_BD2_Exporter
        '
        Me.ToolStripButton_BD2_Exporter.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_BD2_Exporter.Image = CType(resources.GetObject("ToolStripButton_BD2_Exporter.Image"), System.Drawing.Image)
        Me.ToolStripButton_BD2_Exporter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_BD2_Exporter.Name = "ToolStripButton_BD2_Exporter"
        Me.ToolStripButton_BD2_Exporter.Size = New System.Drawing.Size(106, 34)
        Me.ToolStripButton_BD2_Exporter.Text = "Exporter EXCEL"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton_BD2_Importer_Excel
        '
        Me.ToolStripButton_BD2_Importer_Excel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_BD2_Importer_Excel.Image = CType(resources.GetObject("ToolStripButton_BD2_Importer_Excel.Image"), System.Drawing.Image)
        Me.ToolStripButton_BD2_Importer_Excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_BD2_Importer_Excel.Name = "ToolStripButton_BD2_Importer_Excel"
        Me.ToolStripButton_BD2_Importer_Excel.Size = New System.Drawing.Size(109, 34)
        Me.ToolStripButton_BD2_Importer_Excel.Text = "Importer EXCEL"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        Me.ToolStripSeparator19.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripButton_mise_a_jour_excel
        '
        Me.ToolStripButton_mise_a_jour_excel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_mise_a_jour_excel.Image = CType(resources.GetObject("ToolStripButton_mise_a_jour_excel.Image"), System.Drawing.Image)
        Me.ToolStripButton_mise_a_jour_excel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_mise_a_jour_excel.Name = "ToolStripButton_mise_a_jour_excel"
        Me.ToolStripButton_mise_a_jour_excel.Size = New System.Drawing.Size(121, 34)
        Me.ToolStripButton_mise_a_jour_excel.Text = "Mise à jour EXCEL"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(6, 37)
        '
        'ToolStripLabel4
        '
        Me.ToolStripLabel4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel4.Margin = New System.Windows.Forms.Padding(0, 7, 0, 7)
        Me.ToolStripLabel4.Name = "ToolStripLabel4"
        Me.ToolStripLabel4.Size = New System.Drawing.Size(66, 23)
        Me.ToolStripLabel4.Text = "Rechercher"
        '
        'ToolStripTextBox_rechercher_Plugins
        '
        Me.ToolStripTextBox_rechercher_Plugins.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStripTextBox_rechercher_Plugins.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripTextBox_rechercher_Plugins.Name = "ToolStripTextBox_rechercher_Plugins"
        Me.ToolStripTextBox_rechercher_Plugins.Size = New System.Drawing.Size(200, 23)
        Me.ToolStripTextBox_rechercher_Plugins.TextBox.MinimumSize = New System.Drawing.Size(200, 0)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 34)
        '
        'ToolStripSeparator43
        '
        Me.ToolStripSeparator43.Name = "ToolStripSeparator43"
        Me.ToolStripSeparator43.Size = New System.Drawing.Size(6, 37)
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TabPage2.Controls.Add(Me.RichTextBox_les_blocs)
        Me.TabPage2.Controls.Add(Me.Label3)
        Me.TabPage2.Controls.Add(Me.ToolStrip_MENU_PLugins)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(1247, 614)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Paramètres"
        '
        'RichTextBox_les_blocs
        '
        Me.RichTextBox_les_blocs.Location = New System.Drawing.Point(184, 76)
        Me.RichTextBox_les_blocs.Name = "RichTextBox_les_blocs"
        Me.RichTextBox_les_blocs.Size = New System.Drawing.Size(953, 305)
        Me.RichTextBox_les_blocs.TabIndex = 12
        Me.RichTextBox_les_blocs.Text = ""
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(29, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(122, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Les blocs ZENTALOR :"
        '
        'ToolStrip_MENU_PLugins
        '
        Me.ToolStrip_MENU_PLugins.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ToolStrip_MENU_PLugins.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_MENU_PLugins.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator17, Me.ToolStripLabel1, Me.ToolStripSeparator5, Me.ToolStripButton_SAve, Me.ToolStripSeparator8, Me.ToolStripButton_exporter, Me.ToolStripSeparator11, Me.ToolStripButton_importer})
        Me.ToolStrip_MENU_PLugins.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip_MENU_PLugins.Margin = New System.Windows.Forms.Padding(1)
        Me.ToolStrip_MENU_PLugins.Name = "ToolStrip_MENU_PLugins"
        Me.ToolStrip_MENU_PLugins.Size = New System.Drawing.Size(1241, 34)
        Me.ToolStrip_MENU_PLugins.TabIndex = 3
        Me.ToolStrip_MENU_PLugins.Text = "ToolStrip3"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Image = CType(resources.GetObject("ToolStripLabel1.Image"), System.Drawing.Image)
        Me.ToolStripLabel1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLabel1.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(102, 20)
        Me.ToolStripLabel1.Text = "Les paramétres"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton_SAve
        '
        Me.ToolStripButton_SAve.Image = CType(resources.GetObject("ToolStripButton_SAve.Image"), System.Drawing.Image)
        Me.ToolStripButton_SAve.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_SAve.Margin = New System.Windows.Forms.Padding(7)
        Me.ToolStripButton_SAve.Name = "ToolStripButton_SAve"
        Me.ToolStripButton_SAve.Size = New System.Drawing.Size(83, 20)
        Me.ToolStripButton_SAve.Text = "Enregistrer"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton_exporter
        '
        Me.ToolStripButton_exporter.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_exporter.Image = CType(resources.GetObject("ToolStripButton_exporter.Image"), System.Drawing.Image)
        Me.ToolStripButton_exporter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_exporter.Name = "ToolStripButton_exporter"
        Me.ToolStripButton_exporter.Size = New System.Drawing.Size(70, 31)
        Me.ToolStripButton_exporter.Text = "Exporter"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 34)
        '
        'ToolStripButton_importer
        '
        Me.ToolStripButton_importer.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.ToolStripButton_importer.Image = CType(resources.GetObject("ToolStripButton_importer.Image"), System.Drawing.Image)
        Me.ToolStripButton_importer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton_importer.Name = "ToolStripButton_importer"
        Me.ToolStripButton_importer.Size = New System.Drawing.Size(73, 31)
        Me.ToolStripButton_importer.Text = "Importer"
        '
        'Form_25904
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(1279, 664)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_25904"
        Me.Text = "DRANERO-BrasaNix x ZENTALOR"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.Panel2.PerformLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.PictureBox_button_afficher_DWG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.ToolStrip_Menu_DWG.ResumeLayout(False)
        Me.ToolStrip_Menu_DWG.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.DataGridView_BD1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip_clique_droit__DWG1.ResumeLayout(False)
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip_Attributs_blocs.ResumeLayout(False)
        Me.ToolStrip_Attributs_blocs.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.ToolStrip_MENU_PLugins.ResumeLayout(False)
        Me.ToolStrip_MENU_PLugins.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
