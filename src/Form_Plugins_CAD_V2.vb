Imports System.IO
Imports Teigha.DatabaseServices

''' <summary>
''' Fenêtre principale : la liste des fichiers DWG à traiter, la liste des plugins et le journal d'exécution.
''' </summary>
Public Class Form_Plugins_CAD_V2

    Public DWG1 As Database ' Le fichier DWG en cours
    Public lm1 As LayoutManager ' Le gestionnaire des présentations du DWG en cours
    Public Str_mon_dossier_plugins As String = "" ' Le dossier des fonctions (fichiers de paramétres .INIPLS)
    Public Bool_Langue_FR As Boolean = True
    Public Bool_en_cours_d_importation As Boolean ' Vrai pendant une importation dans les Datagridview
    Public RichTextBox_Externe As RichTextBox ' Le journal de la fenêtre ouverte, recopie du journal principal

    Public Enum Type_Couleur_texte
        Noir
        Vert
        Rouge
        A_DEFINIR
    End Enum

    Public Enum Type_Importation
        ATTRIBUTS_MODEL
        ATTRIBUTS_PAPER
        LAYOUT
        TEXTE
        TEXTE_PAPIER
    End Enum

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Ajoute une ligne colorée au journal de la fenêtre principale, et au journal externe s'il est défini.
    ''' </summary>
    Public Sub Maj_texte_information_logiciel(ByVal Str_texte_a_ajouter As String, Type_Couleur As Type_Couleur_texte)
        Dim couleur As Color = Color.Black
        Select Case Type_Couleur
            Case Type_Couleur_texte.Vert : couleur = Color.Green
            Case Type_Couleur_texte.Rouge : couleur = Color.Red
        End Select
        For Each rtb In {RichTextBox_info_commande, RichTextBox_Externe}
            If rtb Is Nothing OrElse rtb.IsDisposed Then Continue For
            rtb.SelectionStart = rtb.TextLength
            rtb.SelectionLength = 0
            rtb.SelectionColor = couleur
            rtb.AppendText(Str_texte_a_ajouter & vbLf)
            rtb.SelectionColor = rtb.ForeColor
            rtb.ScrollToCaret()
        Next
    End Sub

    ' Le fichier des paramétres de l'utilisateur (dossier fonction, langue), dans le dossier DRANERO de Class_Fichier_Ini.
    Private Const Str_fichier_parametres As String = "PARAMETRES-PLUGINS-CAD-V2.INI"

    Private Sub Form_Plugins_CAD_V2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Charger_parametres()
        Traduction_Form.traduction_Form_Plugins_CAD_V2(Me)
        ToolStripComboBox_Save_DWG.SelectedIndex = 0
        Remplir_liste_plugins()
    End Sub

    '###############################################################################################
    '                                  LES FICHIERS DWG A TRAITER
    '###############################################################################################

    ''' <summary>
    ''' Le dossier où s'ouvrent les boîtes de dialogue : celui du DWG en cours, "" sans DWG.
    ''' </summary>
    Public Function STR_InitialDIRECTION() As String
        If DWG1 IsNot Nothing AndAlso Not String.IsNullOrEmpty(DWG1.Filename) Then
            Return Path.GetDirectoryName(DWG1.Filename)
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Ajoute le fichier à la liste des DWG à traiter et l'ouvre comme DWG en cours (DWG1).
    ''' </summary>
    Friend Sub Ouvrir_fichier_DWG(ByVal Str_adresse_fichier_dwg As String)
        Ajouter_DWG_liste(Str_adresse_fichier_dwg)
        Ouvrir_DWG(Str_adresse_fichier_dwg)
    End Sub

    Private Sub Ajouter_DWG_liste(ByVal Str_adresse_fichier_dwg As String)
        Dim i As Integer = DataGridView_Liste_DWG_a_traiter.Rows.Add()
        DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, i).Value = Str_adresse_fichier_dwg
    End Sub

    ''' <summary>
    ''' Ouvre le fichier comme DWG en cours (DWG1 et lm1), DWG1 vaut Nothing si l'ouverture échoue.
    ''' </summary>
    Private Sub Ouvrir_DWG(ByVal Str_adresse_fichier_dwg As String)
        Using OBJ_DWG As New Class_DRANERO_Teigha
            If OBJ_DWG.Open_DWG(DWG1, Str_adresse_fichier_dwg, lm1) = True Then
                ' Le dossier du DWG devient le dossier courant, comme la boîte d'ouverture de Windows le laisse :
                ' les sauvegardes en version (Save_file_version) y écrivent.
                Directory.SetCurrentDirectory(Path.GetDirectoryName(Path.GetFullPath(Str_adresse_fichier_dwg)))
                Maj_texte_information_logiciel(Lang.R("Ouverture du fichier DWG") & " : " & Str_adresse_fichier_dwg, Type_Couleur_texte.Vert)
            Else
                DWG1 = Nothing
                Maj_texte_information_logiciel(Lang.R("Erreur lors de l'ouverture du fichier DWG") & " : " & Str_adresse_fichier_dwg, Type_Couleur_texte.Rouge)
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Ajoute à la liste tous les fichiers .dwg du dossier (sans les ouvrir).
    ''' </summary>
    Friend Sub Ajouter_dossier_DWG(ByVal Str_dossier As String)
        Dim Liste_fichiers = Directory.GetFiles(Str_dossier, "*.dwg")
        Array.Sort(Liste_fichiers)
        For Each Str_fichier In Liste_fichiers
            Ajouter_DWG_liste(Str_fichier)
        Next
        Maj_texte_information_logiciel(Lang.R("Fichiers DWG ajoutés") & " : " & Liste_fichiers.Length, Type_Couleur_texte.Vert)
    End Sub

    Private Sub ToolStripButton_ouvrir_fichier_DWG_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ouvrir_fichier_DWG.Click
        OpenFileDialog_DWG.InitialDirectory = STR_InitialDIRECTION()
        If OpenFileDialog_DWG.ShowDialog() = DialogResult.OK Then
            Ouvrir_fichier_DWG(OpenFileDialog_DWG.FileName)
        End If
    End Sub

    Private Sub ToolStripButton_ouvrir_dossier_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ouvrir_dossier.Click
        FolderBrowserDialog_DWG.SelectedPath = STR_InitialDIRECTION()
        If FolderBrowserDialog_DWG.ShowDialog() = DialogResult.OK Then
            Ajouter_dossier_DWG(FolderBrowserDialog_DWG.SelectedPath)
        End If
    End Sub

    Private Sub ToolStripButton_vider_liste_Click(sender As Object, e As EventArgs) Handles ToolStripButton_vider_liste.Click
        DataGridView_Liste_DWG_a_traiter.Rows.Clear()
    End Sub

    ''' <summary>
    ''' Les boutons de chaque ligne : ouvrir le DWG, supprimer la ligne, la descendre ou la monter.
    ''' </summary>
    Private Sub DataGridView_Liste_DWG_a_traiter_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Liste_DWG_a_traiter.CellContentClick
        If e.RowIndex < 0 Then Exit Sub
        Dim i As Integer = e.RowIndex
        Select Case e.ColumnIndex
            Case Column_DWG1_Ouvrir.Index
                Ouvrir_DWG(CStr(DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, i).Value))
            Case Column_Supprimer.Index
                DataGridView_Liste_DWG_a_traiter.Rows.RemoveAt(i)
            Case Column_Descendre_DWG1.Index
                If i < DataGridView_Liste_DWG_a_traiter.Rows.Count - 1 Then Echanger_lignes_DWG(i, i + 1)
            Case Column_Monter_DWG1.Index
                If i > 0 Then Echanger_lignes_DWG(i, i - 1)
        End Select
    End Sub

    Private Sub Echanger_lignes_DWG(ByVal i As Integer, ByVal j As Integer)
        Dim Str_temp = DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, i).Value
        DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, i).Value = DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, j).Value
        DataGridView_Liste_DWG_a_traiter(Column_DWG_1.Index, j).Value = Str_temp
    End Sub

    ''' <summary>
    ''' Une cellule modifiée de DataGridView_DWG_BD1 ou DataGridView_DWG_BD2 est écrite dans DWG1, sauf pendant une importation.
    ''' </summary>
    Private Sub DataGridView_DWG_BD_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DWG_BD1.CellValueChanged, DataGridView_DWG_BD2.CellValueChanged
        If Bool_en_cours_d_importation Then Exit Sub
        If e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Exit Sub
        Using VE As New Class_Datagridview_DWG
            VE.DataGridView_CellValueChanged(CType(sender, DataGridView), "", DWG1, e.RowIndex, e.ColumnIndex)
        End Using
    End Sub

    '###############################################################################################
    '                                          SAUVEGARDE
    '###############################################################################################

    Private Bool_DWG1_sauvegarde As Boolean ' Vrai quand Save_DWG a traité DWG1 pendant la commande en cours

    ''' <summary>
    ''' Sauvegarde le DWG selon le mode choisi dans ToolStripComboBox_Save_DWG (0 : automatique, 1 : manuel,
    ''' l'utilisateur confirme). Retourne False si la sauvegarde n'a pas eu lieu (erreur, ou Annuler en mode
    ''' manuel) ; Non en mode manuel laisse le fichier tel quel et retourne True.
    ''' Bool_message : écrire le résultat dans le journal.
    ''' </summary>
    Public Function Save_DWG(ByVal db As Database, ByVal Bool_message As Boolean) As Boolean
        If db Is Nothing Then Return False
        If db Is DWG1 Then Bool_DWG1_sauvegarde = True
        If ToolStripComboBox_Save_DWG.SelectedIndex = 1 Then
            Select Case MsgBox(Lang.R("Souhaitez-vous sauvegarder le fichier") & " " & Path.GetFileName(db.Filename) & " ?", MsgBoxStyle.YesNoCancel, "DRANERO-AppliCAD")
                Case MsgBoxResult.No
                    Return True
                Case MsgBoxResult.Cancel
                    Return False
            End Select
        End If
        Dim bool_pas_erreur_save As Boolean = True
        Using OBJ_DWG As New Class_DRANERO_Teigha
            OBJ_DWG.Save_DB(db, bool_pas_erreur_save)
        End Using
        If Bool_message Then
            If bool_pas_erreur_save Then
                Maj_texte_information_logiciel(Lang.R("Sauvegarde du fichier DWG") & " : " & db.Filename, Type_Couleur_texte.Vert)
            Else
                Maj_texte_information_logiciel(Lang.R("Erreur sauvegarde") & " : " & db.Filename, Type_Couleur_texte.Rouge)
            End If
        End If
        Return bool_pas_erreur_save
    End Function

    '###############################################################################################
    '                                          PARAMETRES
    '###############################################################################################

    ''' <summary>
    ''' Le fichier des paramétres ; son dossier est créé s'il n'existe pas.
    ''' </summary>
    Private Function Fichier_parametres() As String
        Dim Fichier_Ini As New Class_Fichier_Ini
        Directory.CreateDirectory(Fichier_Ini.Path_Myplugin_DRANERO_INI())
        Return Fichier_Ini.Path_Myplugin_DRANERO_INI() & Str_fichier_parametres
    End Function

    ''' <summary>
    ''' Lit le dossier fonction et la langue gardés lors des exécutions précédentes.
    ''' </summary>
    Public Sub Charger_parametres()
        Dim Fichier_Ini As New Class_Fichier_Ini
        Dim Str_fichier = Fichier_parametres()
        Str_mon_dossier_plugins = Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES", "DOSSIER_FONCTION", Str_fichier)
        Bool_Langue_FR = Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES", "LANGUE", Str_fichier) <> "EN"
    End Sub

    ''' <summary>
    ''' Garde le dossier fonction et la langue pour les exécutions suivantes.
    ''' </summary>
    Public Sub Sauvegarder_parametres()
        Dim Fichier_Ini As New Class_Fichier_Ini
        Dim Str_fichier = Fichier_parametres()
        ' La lecture crée le fichier s'il n'existe pas, la sauvegarde en a besoin.
        Fichier_Ini.Function_Read_Valeur_Fichier_INI_XML("PARAMETRES", "LANGUE", Str_fichier)
        Fichier_Ini.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES", "DOSSIER_FONCTION", Str_mon_dossier_plugins, Str_fichier)
        Fichier_Ini.Function_Save_Valeur_Fichier_INI_XML("PARAMETRES", "LANGUE", If(Bool_Langue_FR, "FR", "EN"), Str_fichier)
    End Sub

    ''' <summary>
    ''' Après un changement de langue : chaque fenêtre ouverte repasse par sa routine de Traduction_Form.
    ''' </summary>
    Public Sub Traduire_fenetres_ouvertes()
        For Each Fenetre As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim Routine = GetType(Traduction_Form).GetMethod("traduction_" & Fenetre.GetType().Name)
            If Routine IsNot Nothing Then Routine.Invoke(Nothing, New Object() {Fenetre})
        Next
    End Sub

    Private Sub ToolStripButton_Menu_Parametre_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Menu_Parametre.Click
        Using Dialog_Parametre As New Dialog_Paramétre
            Dialog_Parametre.ShowDialog()
        End Using
    End Sub

    Private Sub OuvrirMonDossierFonctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OuvrirMonDossierFonctionToolStripMenuItem.Click
        If String.IsNullOrWhiteSpace(Str_mon_dossier_plugins) OrElse Not Directory.Exists(Str_mon_dossier_plugins) Then
            Maj_texte_information_logiciel(Lang.R("Dossier fonction introuvable merci de définir votre dossier fonction"), Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        Form_25904.Ouvrir_avec_application_associee(Str_mon_dossier_plugins)
    End Sub

    '###############################################################################################
    '                                      LA LISTE DES PLUGINS
    '###############################################################################################

    ''' <summary>
    ''' Une ligne par commande de Class_Liste_Plugins_CHATGPT.Mapping : la catégorie est la partie du milieu
    ''' de la clé (Excel, Tools, Dossier...), le nom sa dernière partie, l'adresse la clé entière.
    ''' </summary>
    Private Sub Remplir_liste_plugins()
        DataGridView_Plugins.Rows.Clear()
        For Each kvp In Class_Liste_Plugins_CHATGPT.Mapping
            Dim Arr_cle() As String = kvp.Key.Split("."c)
            Dim i As Integer = DataGridView_Plugins.Rows.Add()
            DataGridView_Plugins(Column_Plugins_Categorie.Index, i).Value = Arr_cle(1)
            DataGridView_Plugins(Column_Plugins_Nom_plugin.Index, i).Value = Arr_cle(Arr_cle.Length - 1)
            DataGridView_Plugins(Column_Plugins_Adresse.Index, i).Value = kvp.Key
        Next
    End Sub

    ''' <summary>
    ''' N'affiche que les commandes dont le nom ou la catégorie contient le texte (sans tenir compte des majuscules).
    ''' </summary>
    Private Sub Filtrer_liste_plugins(ByVal Str_recherche As String)
        ' La ligne courante ne peut pas être masquée.
        DataGridView_Plugins.CurrentCell = Nothing
        For Each Ligne As DataGridViewRow In DataGridView_Plugins.Rows
            Ligne.Visible = Str_recherche = "" OrElse
                CStr(Ligne.Cells(Column_Plugins_Nom_plugin.Index).Value).IndexOf(Str_recherche, StringComparison.OrdinalIgnoreCase) >= 0 OrElse
                CStr(Ligne.Cells(Column_Plugins_Categorie.Index).Value).IndexOf(Str_recherche, StringComparison.OrdinalIgnoreCase) >= 0
        Next
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Filtrer_liste_plugins(ToolStripTextBox_Rechercher.Text.Trim())
    End Sub

    Private Sub ToolStripButton_Annuler_recherche_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Annuler_recherche.Click
        ToolStripTextBox_Rechercher.Text = ""
        Filtrer_liste_plugins("")
    End Sub

    Private Sub ActualiserFonctionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ActualiserFonctionToolStripMenuItem.Click
        Remplir_liste_plugins()
    End Sub

    Private Sub DataGridView_Plugins_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Plugins.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Executer_plugin(CStr(DataGridView_Plugins(Column_Plugins_Adresse.Index, e.RowIndex).Value))
    End Sub

    ''' <summary>
    ''' Lance la commande de Mapping sur DWG1 en appelant sa méthode publique Executer() (sans paramétre).
    ''' </summary>
    Private Sub Executer_plugin(ByVal Str_cle As String)
        Dim Plugin As Object = Nothing
        If Str_cle Is Nothing OrElse Not Class_Liste_Plugins_CHATGPT.Mapping.TryGetValue(Str_cle, Plugin) Then
            Maj_texte_information_logiciel(Lang.R("Aucun plugin associé à cette ligne"), Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        Dim Methode_Executer = Plugin.GetType().GetMethod("Executer", Type.EmptyTypes)
        If Methode_Executer Is Nothing Then
            Maj_texte_information_logiciel(Lang.R("Ce plugin ne contient pas de méthode Executer") & " : " & Str_cle, Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        Maj_texte_information_logiciel(Lang.R("Execution") & " : " & Str_cle, Type_Couleur_texte.Noir)
        Bool_DWG1_sauvegarde = False
        Try
            Methode_Executer.Invoke(Plugin, Nothing)
        Catch ex As Reflection.TargetInvocationException
            Maj_texte_information_logiciel(Str_cle & " : " & ex.InnerException.Message, Type_Couleur_texte.Rouge)
            Exit Sub
        End Try
        ' Le DWG est ensuite sauvegardé selon le mode choisi (automatique, ou manuel : l'utilisateur confirme),
        ' sauf si la fenêtre de la commande l'a déjà sauvegardé (la question n'est pas reposée).
        If DWG1 IsNot Nothing AndAlso Not Bool_DWG1_sauvegarde Then Save_DWG(DWG1, True)
    End Sub

End Class
