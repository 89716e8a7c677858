' Loads cable rows from two drawings into two side-by-side grids, pairs the rows by their
' reference column, compares them, and then cleans both grids up. It also has a batch mode that
' checks several drawings in turn against the first one. Each import clears a grid, refills it
' from a drawing filtered by the checked block list, then pairs and compares again so the two
' grids stay aligned row for row. Shared flags steer the common helpers: bool_annuler_verification
' is raised around bulk loads, Bool_en_cours_d_importation suspends sort mirroring while rows are
' deleted, and bool_modification_fichier_dwg_en_cours is set around row removal. Scroll and sort
' handlers mirror one grid onto the other.
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsInterface
Imports Teigha.GraphicsSystem
Imports Teigha.Runtime
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds grid 1 from the first drawing, keeping only blocks checked in its list, and then
    ''' pairs its rows with grid 2 again. Grid 2 is compared again only when a second drawing with a
    ''' file name is open, so loading file 1 alone never runs the comparison.
    ''' </summary>
    Private Sub Button_actualiser_fichier_1_Click(sender As Object, e As EventArgs) Handles Button_actualiser_fichier_1.Click
        DataGridView_DWG1.Rows.Clear()

        ' The grid is cleared first because the import adds rows; without the clear, a refresh
        ' would duplicate every row.
        Importation_cables(Form_Plugins_CAD_V2.DWG1, DataGridView_DWG1, CheckedListBox_liste_bloc_DWG1)
        ' Pairing has to run before the comparison below, because the comparison works on rows
        ' that are already aligned by reference.
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")

        'Mise a jour
        If Not DWG_TEMP = Nothing Then
            If Not DWG_TEMP.Filename = "" Then
                'On met a jour le 2 si il y en a un deja
                bool_annuler_verification = False
                Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            End If
        End If

        ' The warning comes after the import, so the grid is still refreshed (and empty of block
        ' data) when nothing is checked. Setting the list colour fires its BackColorChanged
        ' handler, which turns the refresh button Tomato for LightSalmon or Green for White.
        If CheckedListBox_liste_bloc_DWG1.CheckedItems.Count = 0 Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 1"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            MsgBox(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 1, actuellement aucun bloc de sélectionné"))
            CheckedListBox_liste_bloc_DWG1.BackColor = Color.LightSalmon
        Else
            CheckedListBox_liste_bloc_DWG1.BackColor = Color.White
        End If

    End Sub

    ''' <summary>
    ''' Imports grid 2 from the second drawing held in DWG_TEMP, using the blocks checked in list 2,
    ''' then pairs and compares both grids. Nothing is imported when no second drawing is open or it
    ''' has no file name.
    ''' </summary>
    Private Sub Button_importer_att_fichier_2_Click(sender As Object, e As EventArgs) Handles Button_importer_att_fichier_2.Click

        If Not DWG_TEMP = Nothing Then
            If Not DWG_TEMP.Filename = "" Then
                DataGridView_DWG2.Rows.Clear()
                Importation_cables(DWG_TEMP, DataGridView_DWG2, CheckedListBox_liste_bloc_DWG2)
                Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")

                ' The cancel flag is cleared right before the comparison so an earlier bulk
                ' operation cannot leave it raised and skip the check.
                bool_annuler_verification = False
                Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")

            End If
        End If

        ' The empty-selection warning depends only on DWG_TEMP being set, so it can appear even
        ' when the drawing has no file name and no import took place.
        If Not DWG_TEMP = Nothing Then
            If CheckedListBox_liste_bloc_DWG2.CheckedItems.Count = 0 Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 2"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                MsgBox(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 2, actuellement aucun bloc de sélectionné"))
                CheckedListBox_liste_bloc_DWG2.BackColor = Color.LightSalmon
            Else
                CheckedListBox_liste_bloc_DWG2.BackColor = Color.White
            End If
        End If

    End Sub

    Private Sub CheckedListBox_liste_bloc_DWG1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox_liste_bloc_DWG1.SelectedIndexChanged
        ' Shows how many blocks are checked, followed by a translated suffix. The label is
        ' refreshed on selection changes, so it follows the list whenever an item is selected.
        Label_Nbr_fichier_1.Text = Nbr_element_cocher(CheckedListBox_liste_bloc_DWG1) & Lang.R(" Sélectionné(s)")
    End Sub

    Private Sub CheckedListBox_liste_bloc_DWG2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox_liste_bloc_DWG2.SelectedIndexChanged
        Label_Nbr_fichier_2.Text = Nbr_element_cocher(CheckedListBox_liste_bloc_DWG2) & Lang.R(" Sélectionné(s)")
    End Sub

    Private Sub Button_open_file_2_Click(sender As Object, e As EventArgs) Handles Button_open_file_2.Click
        Ouvrir_fichier_dwg_verification()
    End Sub

    ''' <summary>
    ''' Mirrors the vertical position of grid 1 onto grid 2 so paired rows stay level.
    ''' FirstDisplayedScrollingRowIndex is -1 when a grid shows no rows, and assigning -1 raises an
    ''' exception, so both grids are tested before copying.
    ''' </summary>
    Private Sub DataGridView_Carnet_Cables_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridView_DWG1.Scroll
        If DataGridView_DWG2.FirstDisplayedScrollingRowIndex <> -1 Then
            If DataGridView_DWG1.FirstDisplayedScrollingRowIndex <> -1 Then
                DataGridView_DWG2.FirstDisplayedScrollingRowIndex = DataGridView_DWG1.FirstDisplayedScrollingRowIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same mirroring in the other direction, from grid 2 onto grid 1, with the same -1 guard on
    ''' both grids.
    ''' </summary>
    Private Sub DataGridView_Verifications_Scroll(sender As Object, e As ScrollEventArgs) Handles DataGridView_DWG2.Scroll
        If DataGridView_DWG1.FirstDisplayedScrollingRowIndex <> -1 Then
            If DataGridView_DWG2.FirstDisplayedScrollingRowIndex <> -1 Then
                DataGridView_DWG1.FirstDisplayedScrollingRowIndex = DataGridView_DWG2.FirstDisplayedScrollingRowIndex
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the user sorts grid 1, grid 2 is reordered to match. This is skipped while
    ''' Bool_en_cours_d_importation is True, which Effacer_sans_reper_et_ok sets while it deletes
    ''' rows.
    ''' </summary>
    Private Sub DataGridView_Carnet_Cables_Sorted(sender As Object, e As EventArgs) Handles DataGridView_DWG1.Sorted
        If Me.Bool_en_cours_d_importation = False Then
            Synchronisation_des_deux_datagridview(DataGridView_DWG1, DataGridView_DWG2)
        End If
    End Sub

    ''' <summary>
    ''' Same as above with the roles swapped: grid 2 is the source and grid 1 follows.
    ''' </summary>
    Private Sub DataGridView_Verifications_Sorted(sender As Object, e As EventArgs) Handles DataGridView_DWG2.Sorted
        If Me.Bool_en_cours_d_importation = False Then
            Synchronisation_des_deux_datagridview(DataGridView_DWG2, DataGridView_DWG1)
        End If
    End Sub

    Private Sub ToolStripButton1_Click_1(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        ' Re-runs the pairing by hand without comparing, so the rows line up again after manual
        ' edits or deletions.
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    ''' <summary>
    ''' Removes rows marked as not found from both grids, then pairs them again because the
    ''' deletions leave the two grids with different row positions.
    ''' </summary>
    Private Sub ToolStripButton2_Click(sender As Object, e As EventArgs) Handles ToolStripButton2.Click
        bool_modification_fichier_dwg_en_cours = True
        Supprimer_lignes_Introuvables_DWG(DataGridView_DWG1)
        Supprimer_lignes_Introuvables_DWG(DataGridView_DWG2)
        bool_modification_fichier_dwg_en_cours = False
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        ' The comparison is suppressed while errors from grid 2 are copied into grid 1, so it does
        ' not run partway through the copy. A single full comparison then runs afterwards, and
        ' only if a second drawing is open.
        bool_annuler_verification = True
        Importer_ensemble_erreur(DataGridView_DWG2, DataGridView_DWG1)
        bool_annuler_verification = False
        If Not DWG_TEMP = Nothing Then
            If Not DWG_TEMP.Filename = "" Then
                'On met a jour le 2 si il y en a un deja
                bool_annuler_verification = False
                Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            End If
        End If

    End Sub

    Private Sub DataGridView_correspondance_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_correspondance.CellContentClick

    End Sub

    ''' <summary>
    ''' Clicking any cell of the correspondence grid refreshes each cable grid from it, each through
    ''' its own reference column.
    ''' </summary>
    Private Sub DataGridView_correspondance_CellClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_correspondance.CellClick
        Maj_datagridview_repere_unique(DataGridView_DWG1, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG1)
        Maj_datagridview_repere_unique(DataGridView_DWG2, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG2)
    End Sub

    ''' <summary>
    ''' Turns the refresh button green when the block list is White (blocks are checked) and Tomato
    ''' for any other colour. This event fires only when the colour really changes.
    ''' </summary>
    Private Sub CheckedListBox_liste_bloc_DWG1_BackColorChanged(sender As Object, e As EventArgs) Handles CheckedListBox_liste_bloc_DWG1.BackColorChanged
        If CheckedListBox_liste_bloc_DWG1.BackColor = Color.White Then
            Button_actualiser_fichier_1.BackColor = Color.Green
        Else
            Button_actualiser_fichier_1.BackColor = Color.Tomato
        End If

    End Sub

    Private Sub CheckedListBox_liste_bloc_DWG2_BackColorChanged(sender As Object, e As EventArgs) Handles CheckedListBox_liste_bloc_DWG2.BackColorChanged
        If CheckedListBox_liste_bloc_DWG2.BackColor = Color.White Then
            Button_importer_att_fichier_2.BackColor = Color.Green
        Else
            Button_importer_att_fichier_2.BackColor = Color.Tomato
        End If

    End Sub

    Private Sub ToolStripButton4_Click(sender As Object, e As EventArgs) Handles ToolStripButton4.Click
        Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    ''' <summary>
    ''' A click in either grid clears the importing flag, so sort mirroring comes back on even if an
    ''' earlier operation left the flag set.
    ''' </summary>
    Private Sub DataGridView_DWG2_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_DWG2.CellMouseClick
        Me.Bool_en_cours_d_importation = False
    End Sub

    Private Sub DataGridView_DWG1_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles DataGridView_DWG1.CellMouseClick
        Me.Bool_en_cours_d_importation = False
    End Sub

    Private Sub SupprimerLesLignesSélectionnéesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesSélectionnéesToolStripMenuItem.Click
        Dim Class_Outil_datagridview As New Class_Outils
        ' The handle column name is passed so the helper can find the row's handle. It deletes
        ' only from grid 1; grid 2 is not re-paired here.
        Class_Outil_datagridview.Delete_row_selectionner(DataGridView_DWG1, "DRANERO-HANDLE")
    End Sub

    Private Sub SupprimerLesLignesSélectionnéeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesSélectionnéeToolStripMenuItem.Click
        Dim Class_Outil_datagridview As New Class_Outils
        Class_Outil_datagridview.Delete_row_selectionner(DataGridView_DWG2, "DRANERO-HANDLE")
    End Sub

    ''' <summary>
    ''' Reduces both grids to the rows that still matter. First, rows without errors are dropped
    ''' from both grids and the grids are paired again. Then rows whose reference cell matches an
    ''' empty string are dropped, and the grids are paired a second time.
    ''' </summary>
    Private Sub Effacer_sans_reper_et_ok()
        bool_modification_fichier_dwg_en_cours = True
        Supprimer_lignes_sans_erreurs_DWG(DataGridView_DWG1)
        Supprimer_lignes_sans_erreurs_DWG(DataGridView_DWG2)
        bool_modification_fichier_dwg_en_cours = False
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        ' Sort mirroring is suspended while rows are deleted, so a Sorted event raised during
        ' deletion cannot reorder the other grid halfway through.
        Bool_en_cours_d_importation = True
        Dim Class_Tool_Datagridview As New Class_Tools_Datagridview
        Class_Tool_Datagridview.EffacerLignesSelonCondition(DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG2, "=", "")
        Class_Tool_Datagridview.EffacerLignesSelonCondition(DataGridView_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1, "=", "")
        Bool_en_cours_d_importation = False
        ' The second pairing is needed because deleting rows with an empty reference removes rows
        ' from one grid at a time, which shifts the alignment.
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub
    Private Sub SupprimerLesLignesAvecCeTenantToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Batch check: opens each chosen drawing in turn as the second file, reloads the saved block
    ''' setup for file 2, compares it with grid 1, applies the checked options and removes the rows
    ''' that are fine. The batch stops at the first file that still has errors, and that file stays
    ''' open for inspection.
    ''' </summary>
    Private Sub OuvrirPlusieursFichiersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OuvrirPlusieursFichiersToolStripMenuItem.Click

        If Not DWG_TEMP = Nothing Then
            ' Str_save reprend la configuration en cours (les blocs cochés du DWG 2), relue pour chaque fichier du lot.
            Creer_save()
            If Not DWG_TEMP.Filename = "" Then
                'Demander si l'on sauvegarde le dwg
                If Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True) Then
                    Reset_verification()
                Else
                    Exit Sub
                End If

            Else
                Reset_verification()
            End If
        End If

        ' The dialog starts in the folder of the first drawing, which is where drawings to compare
        ' are expected to be.
        OpenFileDialog_DWG.InitialDirectory = IO.Path.GetDirectoryName(Form_Plugins_CAD_V2.DWG1.Filename)
        If OpenFileDialog_DWG.ShowDialog = DialogResult.OK Then
            For i As Integer = 0 To OpenFileDialog_DWG.FileNames.Count - 1
                ' Keeps the index of the file being checked in the batch; it is set back to -1
                ' only when the loop ends normally.
                int_row_en_cours_verification = i

                ' The drawing from the previous pass is reset before the next file is opened into
                ' DWG_TEMP, so the grid 2 rows never mix two drawings.
                If Not DWG_TEMP = Nothing Then
                    If Not DWG_TEMP.Filename = "" Then
                        Reset_verification()
                    End If
                End If
                lm_TEMP = Nothing
                Dim Layout_device As LayoutHelperDevice = Nothing

                Using Class_DRANERO_Teigha As New Class_DRANERO_Teigha
                    With Class_DRANERO_Teigha
                        ' If the file fails to open, the failure is logged and the batch goes on
                        ' with the next file.
                        If Not .Open_DWG(DWG_TEMP, OpenFileDialog_DWG.FileNames(i), lm_TEMP, False) Then
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Impossible d'ouvrir le fichier ") & OpenFileDialog_DWG.FileNames(i), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                            Continue For
                        Else

                            'Maj texte
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Ouverture fichier ") & OpenFileDialog_DWG.FileNames(i), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)

                            ' The comparison is suppressed while the saved setup rebuilds grid 2,
                            ' then run once on the complete data.
                            bool_annuler_verification = True
                            'Une sauvegarde de DWG2 en cours on l'ouvre
                            Load_Save_only_fichier_2(Str_save)
                            bool_annuler_verification = False
                            Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")

                        End If
                    End With

                End Using
                ' Options and cleanup also run after a failed open, but Continue For skips them,
                ' so a file that cannot be opened neither stops nor holds up the batch.
                Verification_option()
                Effacer_sans_reper_et_ok()
                ' Any row left in grid 2 after cleanup means the file has errors. Exit Sub stops
                ' the batch here, skipping the remaining files and the -1 reset below. For
                ' example, with three files where the second keeps one row, the third file is
                ' never opened.
                If DataGridView_DWG2.RowCount > 0 Then
                    'Il y a encore des erreurs
                    Exit Sub
                End If
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier ") & OpenFileDialog_DWG.FileNames(i) & Lang.R(" - OK "), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)

            Next

        End If
        int_row_en_cours_verification = -1
    End Sub

    Private Sub ToolStripButton6_Click(sender As Object, e As EventArgs) Handles ToolStripButton6.Click
        Effacer_sans_reper_et_ok()
    End Sub
    ''' <summary>
    ''' Runs the actions the user checked in the options menu, in a fixed order: refresh grid 1,
    ''' refresh grid 2, drop not-found rows from grid 1, then from grid 2, check duplicates in grid
    ''' 1, then in grid 2, then check tenants. Each not-found removal is followed by a fresh
    ''' pairing.
    ''' </summary>
    Private Sub Verification_option()
        If ActualiserLeDWG1ÀChaqueOuvertureDeFichierToolStripMenuItem.Checked Then
            Actualiser_tableau_1()
        End If
        If ActualiserLeDWG2ÀChaqueVérificationToolStripMenuItem.Checked Then
            Actualiser_tableau_2()
        End If
        If SupprimerLesCâblesIntrouvableDWG1ToolStripMenuItem.Checked Then
            bool_modification_fichier_dwg_en_cours = True
            Supprimer_lignes_Introuvables_DWG(DataGridView_DWG1)
            bool_modification_fichier_dwg_en_cours = False
            Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        End If
        If SupprimerLesCâblesIntrouvableDWG2ToolStripMenuItem.Checked Then
            bool_modification_fichier_dwg_en_cours = True
            Supprimer_lignes_Introuvables_DWG(DataGridView_DWG2)
            bool_modification_fichier_dwg_en_cours = False
            Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        End If
        If VérifierDoublonsDWG1ToolStripMenuItem.Checked Then
            ' If the comparison settings are not valid, the method returns at once, which also
            ' skips the grid 2 duplicate check and the tenant check that follow.
            If Analyser_Paramatres_comparaison() = False Then
                Exit Sub
            End If
            ' Verifier_Doublon marks duplicates in the grid. A return of 0 means none were found;
            ' for grid 1 that case shows nothing, while any other value shows a message.
            Select Case Verifier_Doublon(DataGridView_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1, True)
                Case 0

                Case Else
                    MsgBox(Lang.R("Doublon trouvé indiqué en rouge dans le tableau"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
            End Select
        End If
        If VérifierDoublonsDWG2ToolStripMenuItem.Checked Then
            If Analyser_Paramatres_comparaison() = False Then
                Exit Sub
            End If
            ' For grid 2, a return of 0 writes a green status line, and any other value shows a
            ' message that includes the drawing's file name.
            Select Case Verifier_Doublon(DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG2, True)
                Case 0
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Pas de doublons"), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                Case Else
                    MsgBox(DWG_TEMP.Filename & vbCrLf & Lang.R("Doublon trouvé indiqué en rouge dans le tableau"), MsgBoxStyle.Information, "DRANERO-AppliCAD")
            End Select
        End If
        ' Collects the distinct values of column index 9 in grid 1 among checked rows, and reports
        ' when more than one is found. This only runs when grid 1 has at least 10 columns, so the
        ' index is valid.
        If VérifierTenantDWG1Colonne2ToolStripMenuItem.Checked Then
            Dim str_liste_tenant As String = ""
            Dim int_nbr_tenant_trouver As Integer = 0
            If DataGridView_DWG1.Columns.Count > 9 Then
                For j = 0 To DataGridView_DWG1.RowCount - 1
                    Dim bool_traiter_cette_ligne As Boolean = False
                    ' Only rows whose DRANERO-VERIFICATIONS cell is LightSalmon or LightGreen are
                    ' considered for the tenant list.
                    If DataGridView_DWG1.Item("DRANERO-VERIFICATIONS", j).Style.BackColor = Color.LightSalmon Then
                        bool_traiter_cette_ligne = True
                    End If
                    If DataGridView_DWG1.Item("DRANERO-VERIFICATIONS", j).Style.BackColor = Color.LightGreen Then
                        bool_traiter_cette_ligne = True
                    End If
                    If bool_traiter_cette_ligne = True Then
                        ' The check looks for the whole line in the joined list, so a tenant is
                        ' counted once and "A1" is still counted after "A12".
                        If Not (str_liste_tenant & vbCrLf).Contains(vbCrLf & DataGridView_DWG1.Item(9, j).Value & vbCrLf) Then
                            Dim bool_ajouter_tenant As Boolean = True
                            ' A value of "/" is never counted as a tenant.
                            If DataGridView_DWG1.Item(9, j).Value = "/" Then
                                bool_ajouter_tenant = False
                            End If
                            'On verifie que ce ne soit pas une ligne ou il y a armoire ou tableau
                            For a = 0 To DataGridView_DWG1.ColumnCount - 1
                                Dim s11 As String = DataGridView_DWG1.Item(a, j).Value
                                If s11 <> Nothing Then
                                    If s11.ToUpper.Contains("ARMOIRE") = True Then
                                        bool_ajouter_tenant = False
                                        Exit For
                                    End If
                                    If s11.ToUpper.Contains("TABLEAU") = True Then
                                        bool_ajouter_tenant = False
                                        Exit For
                                    End If
                                End If

                            Next
                            If bool_ajouter_tenant = True Then
                                str_liste_tenant &= vbCrLf & DataGridView_DWG1.Item(9, j).Value
                                int_nbr_tenant_trouver += 1
                            End If
                        End If
                    End If
                Next
                ' With more than one distinct value the file name and the list are shown. For
                ' example, rows holding A12, A1 and A12 give the list A12 then A1 and a count of
                ' 2, so the message box appears. A count of 0 or 1 both write the green "OK"
                ' status line.
                If int_nbr_tenant_trouver > 1 Then
                    MsgBox(DWG_TEMP.Filename & vbCrLf & str_liste_tenant)
                Else
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Tenant OK 1 seul"), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                End If

            End If
        End If

    End Sub

End Class
