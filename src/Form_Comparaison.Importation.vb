' Imports block attributes from CAD drawings into grids, builds a per-row unique key by joining
' the attributes ticked in the correspondence grid, and writes user edits in the DWG 1 grid back
' to the drawing. Importation_cables fills a grid, then sets the comparison parameters, adds the
' key columns to both grids and rebuilds both keys, while Actualiser_tableau_1 chains that import
' with synchronising and checking the two grids. Bool_en_cours_d_importation is raised around
' every bulk write so the CellValueChanged handler ignores it. The CellValidating handler must run
' before CellValueChanged because it saves the old value that the write-back reads.
' Verifier_cable_identique marks rows that share a key but differ in their data columns.
Imports System.ComponentModel
Imports Microsoft
Imports Newtonsoft
Imports Newtonsoft.Json
Imports Teigha
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each checked block name is imported into the passed grid with the row tag "DWG 1". The key
    ''' columns and key rebuild that follow always act on the two form grids, not on the passed
    ''' grid.
    ''' </summary>
    Private Sub Importation_cables(ByRef DWG As Database, ByRef My_DataGridView As DataGridView, ByRef My_CheckedListBox As CheckedListBox)
        My_DataGridView.Rows.Clear()
        ' Raised so the cell writes made by the import and the key rebuild do not reach the
        ' drawing through CellValueChanged. It is lowered only at the very end.
        Bool_en_cours_d_importation = True
        ' Every item is visited and only checked ones are imported. With nothing checked the grid
        ' stays empty, so the column-count test below skips the hiding and Maj_parametres.
        For i = 0 To My_CheckedListBox.Items.Count - 1
            If My_CheckedListBox.GetItemChecked(i) Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Attributs :  ") & My_CheckedListBox.Items(i), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                Using Commande = New Class_DRANERO_Teigha
                    ' A new helper is created and disposed for each block. Rows from successive
                    ' blocks pile up in the same grid, which was cleared once above.
                    Commande.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(My_DataGridView, DWG, My_CheckedListBox.Items(i), "DWG 1", False)
                End Using
            End If
        Next
        ' More than two columns means the import added attributes. The internal DRANERO columns
        ' are hidden one by one, so the first missing one stops the rest and shows the message.
        If My_DataGridView.Columns.Count > 2 Then
            Try
                My_DataGridView.Columns("DRANERO-DWG").Visible = False
                My_DataGridView.Columns("DRANERO-TYPE").Visible = False
                My_DataGridView.Columns("DRANERO-HANDLE").Visible = False
                My_DataGridView.Columns("DRANERO-POSITION_X").Visible = False
                My_DataGridView.Columns("DRANERO-POSITION_Y").Visible = False
                My_DataGridView.Columns("DRANERO-COLOR").Visible = False
                My_DataGridView.Columns("DRANERO-LAYER").Visible = False
            Catch
                MsgBox(Lang.R("Vérifier vos paramètres aucune information trouvée, dans ce fichier DWG"))
            End Try

            ' The key column names are set here only when the import produced columns. Otherwise
            ' the names used below keep whatever value they already held.
            Maj_parametres()
        End If
        Using Commande = New Class_DRANERO_Teigha
            ' The key columns are added to both grids before the DisplayIndex assignments, which
            ' need the column to exist. DisplayIndex 0 shows each key first while its real index
            ' stays at the end.
            Commande.Ajouter_colonne_datagridview(DataGridView_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1, True, True)
            Commande.Ajouter_colonne_datagridview(DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG2, True, True)
            DataGridView_DWG2.Columns(STR_VAR_Name_Colonne_REPERE_DWG2).DisplayIndex = 0
            DataGridView_DWG1.Columns(STR_VAR_Name_Colonne_REPERE_DWG1).DisplayIndex = 0
        End Using
        ' Both keys are rebuilt so each grid's key column reflects the current ticks in the
        ' correspondence grid. Maj_datagridview_repere_unique picks the attribute column by the
        ' name passed here.
        Maj_datagridview_repere_unique(DataGridView_DWG1, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG1)
        Maj_datagridview_repere_unique(DataGridView_DWG2, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG2)
        Bool_en_cours_d_importation = False

    End Sub
    ''' <summary>
    ''' Runs the same per-block import loop but does not clear the grid, so rows are appended. It
    ''' also skips the column hiding and the key rebuild.
    ''' </summary>
    Private Sub Importation_Attribut_dans_carnet_cables(ByRef DWG As Database, ByRef My_DataGridView As DataGridView, ByRef My_CheckedListBox As CheckedListBox, Bool_message_selection As Boolean)
        Bool_en_cours_d_importation = True
        For i = 0 To My_CheckedListBox.Items.Count - 1
            If My_CheckedListBox.GetItemChecked(i) Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Importations Attributs : ") & My_CheckedListBox.Items(i), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                Using Commande = New Class_DRANERO_Teigha
                    Commande.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(My_DataGridView, DWG, My_CheckedListBox.Items(i), "DWG 1", False)
                End Using
            End If
        Next
        Bool_en_cours_d_importation = False
    End Sub

    Private Sub ToolStripMenuItem_SortX_ascendant_Click(sender As Object, e As EventArgs)
        ' Sorts the DWG 1 grid by the hidden position X column, ascending. The handlers below
        ' differ only in the column and direction they pass.
        DataGridView_DWG1.Sort(DataGridView_DWG1.Columns("DRANERO-POSITION_X"), ListSortDirection.Ascending)
    End Sub
    Private Sub ToolStripMenuItem_SortY_ascendant_Click(sender As Object, e As EventArgs)
        DataGridView_DWG1.Sort(DataGridView_DWG1.Columns("DRANERO-POSITION_Y"), ListSortDirection.Ascending)
    End Sub
    Private Sub ToolStripMenuItem_sort_Y_descendant_Click(sender As Object, e As EventArgs)
        ' Sorts by the position X column, descending.
        DataGridView_DWG1.Sort(DataGridView_DWG1.Columns("DRANERO-POSITION_X"), ListSortDirection.Descending)
    End Sub
    Private Sub ToolStripMenuItem_sort_x_descendant_Click(sender As Object, e As EventArgs)
        ' Sorts by the position Y column, descending.
        DataGridView_DWG1.Sort(DataGridView_DWG1.Columns("DRANERO-POSITION_Y"), ListSortDirection.Descending)
    End Sub

    Private Sub Dialog_Etude_electrique_USER_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_Comparaison(Me)
        ' Resets the host form's save combo to its first entry each time this form loads.
        Form_Plugins_CAD_V2.ToolStripComboBox_Save_DWG.SelectedIndex = 0
        ' With no imported rows, the user is sent to the parameters tab to choose blocks first.
        If DataGridView_DWG1.Rows.Count = 0 Then
            TabControl_etude_electrique.SelectedTab = TabPage_Parametre
            MsgBox(Lang.R("Merci de sélectionner des blocs pour importer des attributs"))

        End If
        If CheckedListBox_liste_bloc_DWG1.CheckedItems.Count = 0 Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de sélectionner des blocs dans le fichiers DWG 1"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            CheckedListBox_liste_bloc_DWG1.BackColor = Color.LightSalmon
        End If
        MsgBox(Lang.R("En cours de développement, vérifier vos plans"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
        ' From here on, the host form's external rich text box is this form's command info box.
        Form_Plugins_CAD_V2.RichTextBox_Externe = RichTextBox_info_commande_2
        ' The opening flag is cleared only after every load step has run.
        bool_en_cours_douverture = False
    End Sub

    ''' <summary>
    ''' Paramètres de la comparaison : les noms des colonnes du repère unique (la clé construite avec
    ''' les attributs cochés "Rep. Unique") et les options de comparaison, sans tenir compte des
    ''' espaces, des majuscules/minuscules, des points et des virgules.
    ''' </summary>
    Private Sub Maj_parametres()
        ' The two names must differ. Maj_datagridview_repere_unique tells DWG 1 from DWG 2 by
        ' comparing the passed name with these, so equal names would always select the DWG 1
        ' attribute column.
        STR_VAR_Name_Colonne_REPERE_DWG1 = "DRANERO-REPERE_UNIQUE_DWG1"
        STR_VAR_Name_Colonne_REPERE_DWG2 = "DRANERO-REPERE_UNIQUE_DWG2"
        Bool_VAR_VERIFICATION_espaces = True
        Bool_VAR_VERIFICATION_MINUSCULE = True
        Bool_VAR_VERIFICATION_VIRGULE = True
    End Sub


    ''' <summary>
    ''' Builds each row's key by joining, with "-", the values of the attribute columns named in
    ''' correspondence column 1 (DWG 1) or 2 (DWG 2) on rows ticked in Column_Unique. Example:
    ''' ticked attributes REP then NUM with row values "DIN" and "3" give "DIN-3". If REP's value is
    ''' empty, the key is just "3" because an empty key takes the next value without a dash.
    ''' </summary>
    Private Sub Maj_datagridview_repere_unique(My_Datagridview As DataGridView, DataGridView_correspondance As DataGridView, Str_colonne_unique As String)
        Dim Int_Colonne_unique As Integer = 0
        If Str_colonne_unique = STR_VAR_Name_Colonne_REPERE_DWG1 Then
            Int_Colonne_unique = 1
        ElseIf Str_colonne_unique = STR_VAR_Name_Colonne_REPERE_DWG2 Then
            Int_Colonne_unique = 2
        Else
            ' Any name other than the two key column names leaves the grid and the flag untouched.
            Exit Sub
        End If
        Bool_en_cours_d_importation = True
        For j = 0 To My_Datagridview.Rows.Count - 1
            ' The key is cleared first so the appends below start fresh on every call.
            My_Datagridview(Str_colonne_unique, j).Value = "" 'Supprimer les anciennes informations
            For i = 0 To DataGridView_correspondance.Rows.Count - 1
                ' A ticked checkbox cell holding Boolean True gives "True" through ToString. Empty
                ' or unset cells are filtered out before ToString is reached.
                If Not DataGridView_correspondance("Column_Unique", i).Value = Nothing Then
                    If Not DataGridView_correspondance("Column_Unique", i).Value.ToString = "" Then
                        If DataGridView_correspondance("Column_Unique", i).Value.ToString = "True" Then
                            If My_Datagridview(Str_colonne_unique, j).Value = "" Then
                                Try
                                    ' The correspondence cell's text is used as a column name in
                                    ' the attribute grid. A name missing from that grid throws
                                    ' there, and the Catch below handles it.
                                    My_Datagridview(Str_colonne_unique, j).Value = My_Datagridview.Item(DataGridView_correspondance.Item(Int_Colonne_unique, i).Value, j).Value
                                Catch
                                    ' When an attribute lookup fails, its tick is cleared.
                                    ' That attribute is then skipped by every later row and every
                                    ' later call.
                                    DataGridView_correspondance("Column_Unique", i).Value = False
                                End Try
                            Else
                                Try
                                    ' Later ticked attributes are appended in correspondence-row
                                    ' order, so reordering those rows changes the key text.
                                    My_Datagridview(Str_colonne_unique, j).Value = My_Datagridview(Str_colonne_unique, j).Value & "-" & My_Datagridview.Item(DataGridView_correspondance.Item(Int_Colonne_unique, i).Value, j).Value
                                Catch
                                    DataGridView_correspondance("Column_Unique", i).Value = False
                                End Try
                            End If
                        End If
                    End If
                End If
            Next

        Next
        Bool_en_cours_d_importation = False
    End Sub

    ''' <summary>
    ''' Adds one entry from Lang.R("") ahead of the column names, so column k of the grid appears at
    ''' index k+1. Hidden columns are listed too.
    ''' </summary>
    Sub Mise_a_jour_liste_colonne(ByRef ComboBox_Colonne As ComboBox, My_Datagridview As DataGridView)
        ComboBox_Colonne.Items.Clear()
        ComboBox_Colonne.Items.Add(Lang.R(""))
        For i = 0 To My_Datagridview.ColumnCount - 1
            ComboBox_Colonne.Items.Add(My_Datagridview.Columns.Item(i).Name)
        Next
    End Sub
    ''' <summary>
    ''' Unlike the combo version, there is no leading entry, so list index i matches column index i.
    ''' </summary>
    Sub Mise_a_jour_liste_colonne_LISTEBOX(My_Liste_box As ListBox, My_Datagridview As DataGridView)
        My_Liste_box.Items.Clear()
        For i = 0 To My_Datagridview.ColumnCount - 1
            My_Liste_box.Items.Add(My_Datagridview.Columns.Item(i).Name)
        Next
    End Sub

    Private Sub Dialog_Etude_electrique_USER_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        ' The dialog reports OK however the form is closed.
        Me.DialogResult = DialogResult.OK
    End Sub


    ''' <summary>
    ''' Reloads the DWG 1 grid from the host's first drawing and re-links it with the DWG 2 grid.
    ''' The full check runs only once a second drawing with a file name is loaded.
    ''' </summary>
    Private Sub Actualiser_tableau_1()
        DataGridView_DWG1.Rows.Clear()
        Importation_cables(Form_Plugins_CAD_V2.DWG1, DataGridView_DWG1, CheckedListBox_liste_bloc_DWG1)
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        If Not DWG_TEMP = Nothing Then
            If DWG_TEMP.Filename <> "" Then
                ' The key handlers hold this flag True during bulk edits; it is reset here before
                ' the full check.
                bool_annuler_verification = False
                Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Skipped during bulk writes. For rows tagged "DWG 1", the edit is written to the host's first
    ''' drawing together with the value saved in CellValidating.
    ''' </summary>
    Private Sub DataGridView_Carnet_Cables_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DWG1.CellValueChanged
        If Bool_en_cours_d_importation = True Then Exit Sub
        bool_modification_fichier_dwg_en_cours = True
        ' Only rows imported with the "DWG 1" tag are written back. Rows without that tag are
        ' still checked below.
        If DataGridView_DWG1.Item("DRANERO-DWG", e.RowIndex).Value = "DWG 1" Then
            Using MAJDWG = New Class_Datagridview_DWG
                MAJDWG.DataGridView_CellValueChanged(DataGridView_DWG1, str_BD1_value_save_temp, Form_Plugins_CAD_V2.DWG1, e.RowIndex, e.ColumnIndex)
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("..MAJ... "), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
            End Using
        End If
        If Not DWG_TEMP = Nothing Then
            If DWG_TEMP.Filename <> "" Then
                'MAJ ******************
                Dim Valeur_cellule_objet_coller As String = DataGridView_DWG1.Item(STR_VAR_Name_Colonne_REPERE_DWG1, e.RowIndex).Value
                ' Only an edit to one of the key attributes can change which rows match. That case
                ' needs a full key rebuild and a full check, while any other edit rechecks just
                ' the edited row.
                If Vérifier_si_colonne_repere(DataGridView_DWG1.Columns(e.ColumnIndex).Name) = True Then
                    'Uniquement si colonne rep est modifier 
                    Maj_datagridview_repere_unique(DataGridView_DWG1, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG1)
                    Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
                Else
                    Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, e.RowIndex, "Column_attributs_DWG1", "Column_attributs_DWG2")
                End If
            End If
        End If
        bool_modification_fichier_dwg_en_cours = False
    End Sub

    ''' <summary>
    ''' Garde la valeur de la cellule avant la modification de l'utilisateur (str_BD1_value_save_temp),
    ''' lue ensuite par CellValueChanged.
    ''' </summary>
    Private Sub DataGridView_DWG1_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView_DWG1.CellValidating
        ' CellValidating fires before the new value is committed, so Value still holds the old
        ' one. Image cells are skipped by their cell type name.
        If DataGridView_DWG1.Columns(e.ColumnIndex).CellType.FullName <> "System.Windows.Forms.DataGridViewImageCell" Then
            str_BD1_value_save_temp = DataGridView_DWG1(e.ColumnIndex, e.RowIndex).Value()
        End If
    End Sub


    ''' <summary>
    ''' Returns True if the column name equals the DWG 1 or DWG 2 attribute name on any ticked
    ''' correspondence row. Example: a ticked row mapping REP to REP_B gives True for both "REP" and
    ''' "REP_B", and the loop stops at the first match.
    ''' </summary>
    Private Function Vérifier_si_colonne_repere(Str_colonne As String) As Boolean
        Vérifier_si_colonne_repere = False
        For i = 0 To DataGridView_correspondance.Rows.Count - 1
            If Not DataGridView_correspondance("Column_Unique", i).Value = Nothing Then 'Créer des repères
                If Not DataGridView_correspondance("Column_Unique", i).Value.ToString = "" Then 'pas de repere dans la cellule
                    If DataGridView_correspondance("Column_Unique", i).Value.ToString = "True" Then 'UNiquement si la coche de la colonne rep est cocher 
                        If DataGridView_correspondance("Column_attributs_DWG1", i).Value = Str_colonne Then
                            Vérifier_si_colonne_repere = True
                            Exit For
                        End If
                        If DataGridView_correspondance("Column_attributs_DWG2", i).Value = Str_colonne Then
                            Vérifier_si_colonne_repere = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
    End Function
    Private Sub DataGridView_Carnet_Cables_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_DWG1.KeyDown
        ' Any failing statement is skipped, so after a failed paste the flag is still lowered and
        ' the full check still runs.
        On Error Resume Next

        ' Discards any uncommitted text in the cell being edited, so the shortcuts act on
        ' committed values.
        DataGridView_DWG1.RefreshEdit()
        If e.Control AndAlso e.KeyCode = Keys.C Then
            Dim C As New Class_Outils
            ' The copy count and list are form fields shared with the paste branch, so a paste
            ' reuses the last copy or cut.
            C.Copier_Datagridview(DataGridView_DWG1, nbre_de_copie_BD1, liste_copier_BD1)
            ' Marking the key handled keeps the grid's own clipboard handling and the key
            ' character out of the cell.
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.V Then
            Dim C As New Class_Outils
            ' The flag is held True only while cells are written and lowered before the single
            ' full-grid check that follows.
            bool_annuler_verification = True
            C.Coller_Datagridview(DataGridView_DWG1, nbre_de_copie_BD1, liste_copier_BD1)
            bool_annuler_verification = False
            Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.X Then
            Dim C As New Class_Outils
            bool_annuler_verification = True
            ' Cut is copy followed by clearing the selected cells' values.
            C.Copier_Datagridview(DataGridView_DWG1, nbre_de_copie_BD1, liste_copier_BD1)
            C.Suppresion_valeur_cellule_Datagridview(DataGridView_DWG1)
            bool_annuler_verification = False
            Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.A Then
            DataGridView_DWG1.SelectAll()
            e.Handled = True
            e.SuppressKeyPress = True
        ElseIf e.KeyCode = Keys.Delete Then
            bool_annuler_verification = True
            ' In row selection modes the selected rows are removed. In other modes, only the
            ' values of the selected cells are cleared.
            If DataGridView_DWG1.SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse DataGridView_DWG1.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect Then
                ' Boucle arrière pour éviter l’erreur de collection modifiée pendant l’itération
                For i As Integer = DataGridView_DWG1.SelectedRows.Count - 1 To 0 Step -1
                    Dim row As DataGridViewRow = DataGridView_DWG1.SelectedRows(i)
                    ' Évite la ligne "nouvelle" (AllowUserToAddRows = True)
                    If Not row.IsNewRow Then
                        ' Removing a row raises no CellValueChanged, so this branch does not go
                        ' through the drawing write-back.
                        DataGridView_DWG1.Rows.Remove(row)
                    End If
                Next
            Else
                Dim C As New Class_Outils
                C.Suppresion_valeur_cellule_Datagridview(DataGridView_DWG1)
            End If

            bool_annuler_verification = False
            Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            e.Handled = True
            e.SuppressKeyPress = True

        End If
    End Sub

    Private Sub ToolStripMenuItem_verifier_cable_identique_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_verifier_cable_identique.Click
        ' Stops early when Analyser_Paramatres_comparaison returns False.
        If Not Analyser_Paramatres_comparaison() Then Exit Sub
        Dim Int_resultat As Integer
        Int_resultat = Verifier_cable_identique(ToolStripMenuItem_Verife_doublon, DataGridView_DWG1, True)
        If Int_resultat = 0 Then
            MsgBox(Lang.R("Aucune différence trouvée"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
        Else
            MsgBox(Lang.R("Différences indiquées en rouge sur le carnet de câbles"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
        End If
    End Sub
    ''' <summary>
    ''' Compares every ordered pair of distinct rows that share the same non-empty key from the DWG
    ''' 1 key column, whatever grid is passed. Columns whose name contains "DRANERO" are ignored.
    ''' </summary>
    Function Verifier_cable_identique(ByRef ToolStripMenuItem_Verife_doublon As ToolStripMenuItem, ByRef My_DataGridView As DataGridView, Bool_Ne_pas_tenir_compte_tenant As Boolean) As Integer
        ' Keeps the result column writes below from being handled as user edits.
        Bool_en_cours_d_importation = True
        Dim Int_compteur_erreur As Integer = 0
        'si une ligne est déjà rouge et que je lui rajoute une couleur ca efface la couleur de l'enregistrement précdent
        'Vérifier s'il y a un doublon 
        Using Commande = New Class_DRANERO_Teigha
            Commande.Ajouter_colonne_datagridview(My_DataGridView, "DRANERO-IDENTIQUE", True, True)
            ' The result column is shown third, after the key columns placed at 0.
            My_DataGridView.Columns("DRANERO-IDENTIQUE").DisplayIndex = 2
        End Using

        'Supprimer les anciennes coloration 
        For i = 0 To My_DataGridView.RowCount - 1
            ' Only the values are reset here.
            My_DataGridView.Item("DRANERO-IDENTIQUE", i).Value = ""
        Next
        For i = 0 To My_DataGridView.RowCount - 1
            Dim c1 As String = ""
            If Not My_DataGridView.Item(STR_VAR_Name_Colonne_REPERE_DWG1, i).Value = Nothing Then  'Exemple DIN 3 pour le cable
                c1 = My_DataGridView.Item(STR_VAR_Name_Colonne_REPERE_DWG1, i).Value
            End If
            If c1 <> "" Then
                For j = 0 To My_DataGridView.RowCount - 1
                    Dim c2 As String = ""
                    If Not My_DataGridView.Item(STR_VAR_Name_Colonne_REPERE_DWG1, j).Value = Nothing Then
                        c2 = My_DataGridView.Item(STR_VAR_Name_Colonne_REPERE_DWG1, j).Value
                    End If
                    Dim Str_text_liste_verification = ""
                    If c2 = c1 And i <> j Then 'compare doublon sauf lui meme bien sur 
                        ' donc à ce sstade il y a deux doublon avec le traitemen de repere
                        'si les cables 1 et 2 sont identique et le cable 2 et 3 sont identique alors deux identiques si on suit cette logique
                        For k = 0 To My_DataGridView.Columns.Count - 1
                            If Not My_DataGridView.Columns.Item(k).Name.Contains("DRANERO") Then
                                'on verfie que dans la ligne il y a un couleur donc bien de la donnée sans quoi on doit ignorer la ligne
                                If Not My_DataGridView.Item(k, i).Style.BackColor = Nothing Then
                                    ' Values are compared as objects, so an unset cell and an
                                    ' empty string count as equal.
                                    If Not My_DataGridView.Item(k, i).Value = My_DataGridView.Item(k, j).Value Then
                                        My_DataGridView.Item("DRANERO-IDENTIQUE", i).Style.BackColor = Color.LightCoral
                                        My_DataGridView.Item("DRANERO-IDENTIQUE", i).Value = "ERREUR"
                                        Int_compteur_erreur += 1
                                    Else
                                        ' A row already marked "ERREUR" keeps its coral mark. A
                                        ' grey row can still turn coral on a later differing pair.
                                        If My_DataGridView.Item("DRANERO-IDENTIQUE", i).Value = "" Then
                                            My_DataGridView.Item("DRANERO-IDENTIQUE", i).Style.BackColor = Color.LightGray
                                            My_DataGridView.Item("DRANERO-IDENTIQUE", i).Value = ""
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    End If
                Next
            End If
        Next i
        Verifier_cable_identique = Int_compteur_erreur
        Bool_en_cours_d_importation = False
    End Function

    Private Sub ToolStripMenuItem_Verife_doublon_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_Verife_doublon.Click
        If Not Analyser_Paramatres_comparaison() Then Exit Sub
        Dim Int_resultat As Integer
        ' The duplicate check runs on the DWG 1 grid using its key column; a non-zero result means
        ' duplicates were marked.
        Int_resultat = Verifier_Doublon(DataGridView_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1, True)
        If Int_resultat = 0 Then
            MsgBox(Lang.R("Aucun doublon trouvé"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
        Else
            MsgBox(Lang.R("Doublon trouvé indiqué en rouge dans le tableau"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
        End If
    End Sub
End Class
