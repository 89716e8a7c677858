' Loads a second DWG, checks the comparison settings, and lines up the rows of two block-attribute
' grids so that matching entries sit on the same row.
' Repérerer_deux_datagridivew_pour_synchronisation gives each matched pair the same number in the
' DRANERO-SORT column. Where one side has no partner, it adds a grey read-only filler row to the
' other grid. Synchronisation_des_deux_datagridview then reorders the DWG 2 grid to follow DWG 1.
' Filler rows carry no block name, so Supprimer_ligne_temp removes them at the start of the next
' run. DWG_TEMP holds the second drawing, which is saved before it is replaced, cleared or the
' form closes.
Imports System.ComponentModel
Imports System.Runtime.InteropServices.Marshal
Imports PdfSharp.Snippets.Drawing
Imports Teigha.DatabaseServices
Imports Teigha.Geometry
Imports Teigha.GraphicsSystem
Imports Teigha.Runtime
Imports System.Drawing
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the number of ordered pairs of distinct rows that share the same non-empty value in
    ''' STR_Colonne_REPERE, so a value on two rows counts 2 and a value on three rows counts 6. It
    ''' also flags every such row in a DRANERO-DOUBLONS column shown third.
    ''' Bool_Ne_pas_tenir_compte_tenant is not read. The check compares every row with every row, so
    ''' the cost grows with the square of the row count.
    ''' </summary>
    Public Function Verifier_Doublon(ByRef My_DataGridView As DataGridView, STR_Colonne_REPERE As String, Bool_Ne_pas_tenir_compte_tenant As Boolean) As Integer
        'Cette fonction retourne le nombre de double présent dans le tableau, si aucun double nb double=0
        'cette foncction s'utilise en boucle pour vérifier les doubles dans un tableau en cours d'écriture
        Dim nb_double As Integer = 0
        ' Raised for the duration of the rewrite and lowered before returning, like the other
        ' grid-rewriting methods of this form.
        Bool_en_cours_d_importation = True
        Using db_outils As New Class_DRANERO_Teigha
            db_outils.Ajouter_colonne_datagridview(My_DataGridView, "DRANERO-DOUBLONS", True, True)
            My_DataGridView.Columns("DRANERO-DOUBLONS").DisplayIndex = 2

        End Using

        ' Every flag is cleared first, so a row marked by an earlier call loses its mark if its
        ' duplicate has since gone.
        For i As Integer = 0 To My_DataGridView.RowCount - 1
            My_DataGridView.Item("DRANERO-DOUBLONS", i).Value = ""
        Next

        For i As Integer = 0 To My_DataGridView.RowCount - 1

            Dim val_I As String = ""

            ' An unset cell is read as an empty string, and empty values are never compared, so
            ' blank repères are never reported as duplicates.
            If Not My_DataGridView.Item(STR_Colonne_REPERE, i).Value = Nothing Then
                val_I = My_DataGridView.Item(STR_Colonne_REPERE, i).Value
            End If

            For x As Integer = 0 To My_DataGridView.RowCount - 1
                Dim val_X As String = ""
                If Not My_DataGridView.Item(STR_Colonne_REPERE, x).Value = Nothing Then
                    val_X = My_DataGridView.Item(STR_Colonne_REPERE, x).Value
                End If
                Dim val_colonne_X_simplifie As String = ""

                If Not val_X = "" Then
                    If Not val_I = "" Then  'ON EVITE AINSI  TOUTES VALEURS VIDES DANS LES OPERATIONS
                        ' Equal values on the same row (i = x) fall to the Else branch, so a row
                        ' is never its own duplicate. Example: rows "A","A","B" give row 0 one
                        ' match, row 1 one match and row 2 none, for a result of 2.
                        If val_X = val_I And Not i = x Then
                            My_DataGridView.Item("DRANERO-DOUBLONS", i).Value = Lang.R("Doublon")
                            My_DataGridView.Item("DRANERO-DOUBLONS", i).Style.BackColor = Color.LightCoral
                            nb_double += 1
                        Else
                            ' The grey colour is applied only while the row is still unflagged, so
                            ' a later non-matching row cannot overwrite a red flag already set by
                            ' an earlier match.
                            If My_DataGridView.Item("DRANERO-DOUBLONS", i).Value = "" Then
                                My_DataGridView.Item("DRANERO-DOUBLONS", i).Style.BackColor = Color.LightGray
                                My_DataGridView.Item("DRANERO-DOUBLONS", i).Value = ""
                            End If
                        End If

                    End If
                End If

            Next

        Next
        Verifier_Doublon = nb_double
        Bool_en_cours_d_importation = False

    End Function

    ''' <summary>
    ''' Closing is cancelled as soon as either drawing fails to save, so unsaved work is not lost.
    ''' The external rich text box reference is released only when both saves succeed or are not
    ''' needed.
    ''' </summary>
    Private Sub Dialog_Etude_electrique_USER_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
            If Not Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True) Then
                e.Cancel = True
                Exit Sub
            End If
        End If

        ' A second drawing that was created but never given a file name is not saved on close.
        If Not DWG_TEMP = Nothing Then
            If Not DWG_TEMP.Filename = "" Then
                If Not Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True) Then
                    e.Cancel = True
                    Exit Sub
                End If
            End If
        End If
        Form_Plugins_CAD_V2.RichTextBox_Externe = Nothing

    End Sub

    ''' <summary>
    ''' Leaves the DWG 2 grid with no rows and no columns. Rows are removed before columns.
    ''' </summary>
    Private Sub Reset_verification()
        bool_importation_carnet_cable_verif = False
        ' Sous Mono, vider les colonnes d'une grille défilée vers la droite plante : la cellule courante revient d'abord à la première colonne.
        If DataGridView_DWG2.CurrentCell IsNot Nothing Then DataGridView_DWG2.CurrentCell = DataGridView_DWG2(DataGridView_DWG2.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.Visible).Index, DataGridView_DWG2.CurrentCell.RowIndex)
        DataGridView_DWG2.Rows.Clear()
        DataGridView_DWG2.Columns.Clear()
    End Sub

    ''' <summary>
    ''' Replaces the current second drawing with one chosen by the user. If saving the current one
    ''' fails, the method stops before the dialog opens, so the old drawing stays loaded.
    ''' </summary>
    Private Sub Ouvrir_fichier_dwg_verification()
        If Not DWG_TEMP = Nothing Then
            ' Str_save reprend la configuration en cours (les blocs cochés du DWG 2), relue pour le DWG 2 suivant.
            Creer_save()
            ' An unnamed second drawing has nothing to save and is simply cleared.
            If Not DWG_TEMP.Filename = "" Then
                If Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True) Then
                    Reset_verification()
                Else
                    Exit Sub
                End If
            Else
                Reset_verification()
            End If
        End If

        Dim openFile As New OpenFileDialog
        openFile.Filter = "DWG(*.dwg)|*.dwg"
        ' The dialog opens in the folder of the first drawing, so DWG1 must already be loaded.
        openFile.InitialDirectory = System.IO.Path.GetDirectoryName(Form_Plugins_CAD_V2.DWG1.Filename)
        If openFile.ShowDialog() = DialogResult.OK Then
            ' Cleared before Open_DWG, which receives it together with DWG_TEMP for the new file.
            lm_TEMP = Nothing

            Dim graphics As LayoutHelperDevice = Nothing

            Using db_outils As New Class_DRANERO_Teigha
                If db_outils.Open_DWG(DWG_TEMP, openFile.FileName, lm_TEMP, False) Then
                    ' Raised only while the saved block selection for DWG 2 is reloaded, and
                    ' lowered before the two grids are compared.
                    bool_annuler_verification = True
                    Load_Save_only_fichier_2(Str_save)
                    bool_annuler_verification = False

                    Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")

                End If
            End Using
        End If
    End Sub
    ''' <summary>
    ''' Puts the DWG 2 grid in the same order as the DWG 1 grid. Both grids must already hold
    ''' DRANERO-SORT numbers paired by Repérerer_deux_datagridivew_pour_synchronisation. The DWG 1
    ''' grid is used as the template and is not reordered.
    ''' </summary>
    Private Sub Synchronisation_des_deux_datagridview(ByRef Mydatagridview_DWG1 As DataGridView, ByRef Mydatagridview_DWG2 As DataGridView)
        '///////////////
        Bool_en_cours_d_importation = True

        ' //////////////
        Using db_outils As New Class_Outils
            ' All four helper columns must exist, otherwise a message is shown and nothing is
            ' sorted.
            If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG1, "DRANERO-SORT") Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonen SORT DWG 1 introuvable "), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If

            If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG2, "DRANERO-SORT") Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonen SORT DWG 2 introuvable "), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If

            If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG1, "DRANERO-SORT-TEMP") Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonen SORT DWG 2 introuvable "), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If

            If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG2, "DRANERO-SORT-TEMP") Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Colonen SORT DWG 2 introuvable "), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If
        End Using

        'REINITIALISER UNE COLONNE TEMP SUR DWG1 ET DWG2
        For i_1 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
            Mydatagridview_DWG1.Item("DRANERO-SORT-TEMP", i_1).Value = ""
        Next

        For i_1 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1
            Mydatagridview_DWG2.Item("DRANERO-SORT-TEMP", i_1).Value = ""
        Next

        ' Stores each DWG 1 row's current position (0, 1, 2, …) as its template rank in
        ' DRANERO-SORT-TEMP.
        Dim Int_num_correspondance As Integer = 0

        'ON CREE DES NUMERO POUR AVOIR UN TEMPLATE
        For i_1 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
            Mydatagridview_DWG1.Item("DRANERO-SORT-TEMP", i_1).Value = Int_num_correspondance
            Int_num_correspondance += 1
        Next

        ' Each DWG 2 row takes the rank of the DWG 1 row with the same DRANERO-SORT number.
        ' Example: DWG 1 numbers 5, 2, 7 give ranks 0, 1, 2, so the DWG 2 row numbered 7 gets rank
        ' 2 and sorts last. A DWG 2 row with no equal number keeps an empty rank.
        For i_1 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1
            Dim val_sort As Integer = Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value
            For i_2 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
                If val_sort = Mydatagridview_DWG1.Item("DRANERO-SORT", i_2).Value Then
                    Mydatagridview_DWG2.Item("DRANERO-SORT-TEMP", i_1).Value = Mydatagridview_DWG1.Item("DRANERO-SORT-TEMP", i_2).Value
                    Exit For
                End If
            Next
        Next

        ' ON TRI LE FICHIER 2 en fonction du nouveau template de tri
        Try
            ' Any exception from the sort is discarded, which leaves DWG 2 in its previous order.
            Mydatagridview_DWG2.Sort(Mydatagridview_DWG2.Columns("DRANERO-SORT-TEMP"), System.ComponentModel.ListSortDirection.Ascending)
        Catch
        End Try
        Bool_en_cours_d_importation = False


    End Sub
    ''' <summary>
    ''' Checks every setting needed to compare the two grids, colouring each faulty control and
    ''' showing a message. It returns True only if all checks pass. A missing second drawing returns
    ''' False at once; every other failure is recorded and the remaining checks still run. On
    ''' success it adds the repère columns to both grids and fills them.
    ''' </summary>
    Private Function Analyser_Paramatres_comparaison() As Boolean
        Analyser_Paramatres_comparaison = True
        Using db_outils As New Class_Outils

            ' An empty correspondence table is first filled automatically, so the checks below run
            ' against its result.
            If DataGridView_correspondance.Rows.Count = 0 Then
                Essaie_de_completer_tableau_correspondance()
            End If

            If DWG_TEMP = Nothing Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci d'ouvrir un DWG N°2"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Return False
            End If

            If CheckedListBox_liste_bloc_DWG1.CheckedItems.Count = 0 Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 1"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                CheckedListBox_liste_bloc_DWG1.BackColor = Color.LightSalmon
                Analyser_Paramatres_comparaison = False
            Else
                CheckedListBox_liste_bloc_DWG1.BackColor = Color.White
            End If

            If Not DWG_TEMP = Nothing Then
                If CheckedListBox_liste_bloc_DWG2.CheckedItems.Count = 0 Then
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de sélectionner des blocs dans le fichier DWG 2"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                    CheckedListBox_liste_bloc_DWG2.BackColor = Color.LightSalmon
                    Analyser_Paramatres_comparaison = False
                Else
                    CheckedListBox_liste_bloc_DWG2.BackColor = Color.White
                End If
            End If

            'Analyser qu'il y a au moins un repère unique

            Dim bool_repere_unique_present As Boolean = False
            For x As Integer = 0 To DataGridView_correspondance.Rows.Count - 1
                ' Every row of the table is examined, a single row included.
                If DataGridView_correspondance.Rows.Count = 0 Then
                ElseIf Not DataGridView_correspondance.Item("Column_Unique", x).Value = Nothing Then
                    If Not DataGridView_correspondance.Item("Column_Unique", x).Value.ToString = "" Then
                        ' The cell text is converted to Boolean by Visual Basic, so a checked box
                        ' stored as "True" stops the search at the first checked row.
                        If DataGridView_correspondance.Item("Column_Unique", x).Value.ToString Then
                            bool_repere_unique_present = True
                            Exit For
                        End If
                    End If
                End If
            Next

            ' When no row is checked, the whole Column_Unique column turns salmon to show where a
            ' choice is needed.
            If bool_repere_unique_present = False Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci de définir l'attribut correspondant entre les deux fichiers ( cocher une case dans le tableau de correspondance ) "), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                For x As Integer = 0 To DataGridView_correspondance.Rows.Count - 1
                    DataGridView_correspondance.Item("Column_Unique", x).Style.BackColor = Color.LightSalmon
                Next
                Analyser_Paramatres_comparaison = False

            Else
                For x As Integer = 0 To DataGridView_correspondance.Rows.Count - 1
                    DataGridView_correspondance.Item("Column_Unique", x).Style.BackColor = Color.White
                Next
            End If

            ' Every attribute named in the correspondence table must exist as a column in its own
            ' grid. Each missing one is reported separately and turns its cell red.
            For x As Integer = 0 To DataGridView_correspondance.Rows.Count - 1
                If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(DataGridView_DWG1, DataGridView_correspondance.Item("Column_attributs_DWG1", x).Value) Then
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Le REPERE ") & DataGridView_correspondance.Item("Column_attributs_DWG1", x).Value & Lang.R("  est introuvable : Voir paramètre Repère Unique Carnet de câbles"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                    DataGridView_correspondance.Item("Column_attributs_DWG1", x).Style.BackColor = Color.Red
                    Analyser_Paramatres_comparaison = False
                Else
                    DataGridView_correspondance.Item("Column_attributs_DWG1", x).Style.BackColor = Color.White
                End If

                If Not db_outils.Verifier_si_colonne_present_dans_le_datagridview(DataGridView_DWG2, DataGridView_correspondance.Item("Column_attributs_DWG2", x).Value) Then
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Le REPERE ") & DataGridView_correspondance.Item("Column_attributs_DWG2", x).Value & Lang.R("  est introuvable : Voir paramètre Repère Unique Carnet de câbles"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                    DataGridView_correspondance.Item("Column_attributs_DWG2", x).Style.BackColor = Color.Red
                    Analyser_Paramatres_comparaison = False
                Else
                    DataGridView_correspondance.Item("Column_attributs_DWG2", x).Style.BackColor = Color.White
                End If
            Next

            ' The column lists are refreshed whether or not the checks passed.
            Mise_a_jour_liste_colonne_LISTEBOX(ListBox_carnet_cables, DataGridView_DWG1)
            Mise_a_jour_liste_colonne_LISTEBOX(ListBox_vérification, DataGridView_DWG2)

            If Not Analyser_Paramatres_comparaison Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Erreur dans vos paramètres, veuillez actualiser vos paramètres"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Else
                Using db As New Class_DRANERO_Teigha
                    ' Creates the repère columns if needed and shows them first, then
                    ' Maj_datagridview_repere_unique fills them from the correspondence table.
                    db.Ajouter_colonne_datagridview(DataGridView_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1, True, True)
                    db.Ajouter_colonne_datagridview(DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG2, True, True)
                    DataGridView_DWG2.Columns(STR_VAR_Name_Colonne_REPERE_DWG2).DisplayIndex = 0
                    DataGridView_DWG1.Columns(STR_VAR_Name_Colonne_REPERE_DWG1).DisplayIndex = 0
                End Using
                Maj_datagridview_repere_unique(DataGridView_DWG1, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG1)
                If Not DWG_TEMP = Nothing Then
                    Maj_datagridview_repere_unique(DataGridView_DWG2, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG2)
                End If
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Vérifications paramètres OK"), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
            End If
        End Using
    End Function

    ''' <summary>
    ''' Saves the second drawing if it has a file name; the result of the save is not checked.
    ''' </summary>
    Private Sub ToolStripButton5_Click(sender As Object, e As EventArgs) Handles ToolStripButton5.Click
        If Not DWG_TEMP = Nothing Then
            If DWG_TEMP.Filename <> "" Then
                Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the DWG 2 grid only if the second drawing saves, or at once if it has no file name.
    ''' Nothing happens when no second drawing is loaded.
    ''' </summary>
    Private Sub ToolStripButton_effacer_tableau_verif_Click(sender As Object, e As EventArgs) Handles ToolStripButton_effacer_tableau_verif.Click
        If Not DWG_TEMP = Nothing Then
            If DWG_TEMP.Filename <> "" Then
                If Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True) Then
                    Reset_verification()
                End If
            Else
                Reset_verification()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every row whose DRANERO-NAME_BLOC cell is empty. These are the filler rows added by
    ''' Row_add_et_repere_sort, which sets only DRANERO-SORT.
    ''' </summary>
    Private Sub Supprimer_ligne_temp(ByRef Mydatagridview_DWG As DataGridView)
        Dim X As Integer = 0
        Do Until X = Mydatagridview_DWG.Rows.Count
            If Mydatagridview_DWG.Item("DRANERO-NAME_BLOC", X).Value = "" Then
                Mydatagridview_DWG.Rows.RemoveAt(X)
                ' After each removal the scan restarts at row 0 because the later rows have
                ' shifted up. The loop ends when X reaches the current row count, so an empty grid
                ' exits at once.
                X = 0
            Else
                X += 1
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Pairs the rows of the two grids by their normalised repère values and numbers each pair in
    ''' DRANERO-SORT. Every row of one grid gets a number that is also on exactly one row of the
    ''' other grid, which may be a filler. The DWG 2 grid is then sorted so paired rows line up side
    ''' by side.
    ''' </summary>
    Public Sub Repérerer_deux_datagridivew_pour_synchronisation(ByRef Mydatagridview_DWG1 As DataGridView, ByRef Mydatagridview_DWG2 As DataGridView, STR_REPERE_DWG1 As String, STR_REPERE_DWG2 As String, Str_valeur_unique As String, Str_nom_colonne_correspondance_DWG1 As String, Str_nom_colonne_correspondance_DWG2 As String)
        '//////////////////////////////////////////////////
        bool_annuler_verification = False

        Vérifier_Deux_datagridview(Mydatagridview_DWG1, Mydatagridview_DWG2, STR_REPERE_DWG1, STR_REPERE_DWG2, -1, Str_nom_colonne_correspondance_DWG1, Str_nom_colonne_correspondance_DWG2)

        Bool_en_cours_d_importation = True

        '///////////////////////////////////
        Dim Int_num_correspondance As Integer = 0
        ' From here, a runtime error on any line is skipped and execution carries on with the next
        ' line, so a failing cell read leaves that step undone instead of stopping the method.
        On Error Resume Next

        If Mydatagridview_DWG1.Rows.Count = 0 Then
            Bool_en_cours_d_importation = False
            Exit Sub
        ElseIf Mydatagridview_DWG2.Rows.Count = 0 Then
            Bool_en_cours_d_importation = False
            Exit Sub
        ElseIf Mydatagridview_DWG1.Columns.Count = 0 Then
            Bool_en_cours_d_importation = False
            Exit Sub
        ElseIf Mydatagridview_DWG2.Columns.Count = 0 Then
            Bool_en_cours_d_importation = False
            Exit Sub
        Else

            Using db_outils As New Class_DRANERO_Teigha
                db_outils.Ajouter_colonne_datagridview(Mydatagridview_DWG1, "DRANERO-SORT", True, False)
                db_outils.Ajouter_colonne_datagridview(Mydatagridview_DWG2, "DRANERO-SORT", True, False)
                db_outils.Ajouter_colonne_datagridview(Mydatagridview_DWG1, "DRANERO-SORT-TEMP", True, False)
                db_outils.Ajouter_colonne_datagridview(Mydatagridview_DWG2, "DRANERO-SORT-TEMP", True, False)
            End Using

            ' on supprimer toutes les lignes temp ( pour éviter un conflit avec donc une valeur +12=12)
            Supprimer_ligne_temp(Mydatagridview_DWG1)
            ' Fillers from the previous run are removed before numbering starts, so they cannot be
            ' paired or numbered again.
            Supprimer_ligne_temp(Mydatagridview_DWG2)

            Dim Str_selection_repere_DWG1 As String = STR_REPERE_DWG1
            Dim Str_selection_repere_DWG2 As String = STR_REPERE_DWG2

            ' Both numbering columns are blanked, because an empty DRANERO-SORT is what marks a
            ' row as not yet paired in the passes below.
            For i_1 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
                Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value = ""
                Mydatagridview_DWG1.Item("DRANERO-SORT-TEMP", i_1).Value = ""
            Next

            For i_1 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1
                Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value = ""
                Mydatagridview_DWG2.Item("DRANERO-SORT-TEMP", i_1).Value = ""
            Next


            ' First pass: each DWG 1 row with a non-empty value is paired with the first DWG 2 row
            ' whose normalised value is equal.
            For i_1 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
                Dim Str_valeur_valable_on_va_tester As String = Mydatagridview_DWG1.Item(Str_selection_repere_DWG1, i_1).Value
                Str_valeur_valable_on_va_tester = Mise_en_form_texte_pour_verif(Str_valeur_valable_on_va_tester)
                Dim Str_handle_valable_on_va_tester As String = Mydatagridview_DWG1.Item("DRANERO-HANDLE", i_1).Value

                If Not Str_valeur_valable_on_va_tester = "" Then
                    Dim existe_deja As Boolean = False
                    For i_2 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1
                        Dim Str_valeur_comapre_to_DWG1 As String = Mydatagridview_DWG2.Item(Str_selection_repere_DWG2, i_2).Value
                        Str_valeur_comapre_to_DWG1 = Mise_en_form_texte_pour_verif(Str_valeur_comapre_to_DWG1)

                        Dim bool_identique As Boolean = False

                        If Str_valeur_valable_on_va_tester = Str_valeur_comapre_to_DWG1 Then bool_identique = True

                        ' When Str_valeur_unique is given, equal values pair only if they equal
                        ' it. Example: with "X", two rows both holding "A" are not paired, while
                        ' two rows both holding "X" are.
                        If Not Str_valeur_unique = Nothing Then

                            Str_valeur_unique = Mise_en_form_texte_pour_verif(Str_valeur_unique)
                            If Str_valeur_valable_on_va_tester <> Str_valeur_unique Then 'ça veut dire que le repère actuellement testé est un repère carnet de cable
                                If Str_valeur_comapre_to_DWG1 <> Str_valeur_unique Then bool_identique = False
                            End If
                        End If

                        If bool_identique Then
                            ' A DWG 1 row already numbered is skipped, so it keeps its first match
                            ' and later equal DWG 2 rows stay unnumbered here.
                            If Not Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value.ToString = "" Then
                            Else
                                Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value = Int_num_correspondance
                                ' If this DWG 2 row was already taken by an earlier, equal DWG 1
                                ' row, that duplicate gets a filler row in DWG 2 carrying its
                                ' number instead.
                                If Mydatagridview_DWG2.Item("DRANERO-SORT", i_2).Value.ToString = "" Then
                                    Mydatagridview_DWG2.Item("DRANERO-SORT", i_2).Value = Int_num_correspondance
                                Else
                                    ' A For loop reads its upper bound once, so fillers added here
                                    ' are not visited by the inner loop already running.
                                    Row_add_et_repere_sort(Mydatagridview_DWG2, Int_num_correspondance)
                                End If
                                Int_num_correspondance += 1
                            End If
                        End If

                    Next

                    ' existe_deja is never set in this pass, so every non-empty DWG 1 row left
                    ' without a number gets one here, together with a DWG 2 filler.
                    If Not existe_deja Then
                        If Not Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value.ToString = "" Then

                        Else
                            Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value = Int_num_correspondance
                            Row_add_et_repere_sort(Mydatagridview_DWG2, Int_num_correspondance)
                            Int_num_correspondance += 1
                        End If
                    End If
                End If
            Next


            'SECONDE VERIFICATION QUI MONTRE QUE UNE VALEUR DU DATAGRID 2 NEXISTE PAS DANS LE DATAGRID 1

            For i_1 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1

                ' Second pass: a DWG 2 value missing from every DWG 1 row gets a number and a DWG
                ' 1 filler. A DWG 2 duplicate whose value exists in DWG 1 is left for the final
                ' passes.
                Dim Str_test_i_2_valeur_valable_on_va_tester As String = Mydatagridview_DWG2.Item(Str_selection_repere_DWG2, i_1).Value
                Str_test_i_2_valeur_valable_on_va_tester = Mise_en_form_texte_pour_verif(Str_test_i_2_valeur_valable_on_va_tester)
                Dim Str_handle_valable_on_va_tester As String = Mydatagridview_DWG2.Item("DRANERO-HANDLE", i_1).Value

                If Not Str_test_i_2_valeur_valable_on_va_tester = "" Then
                    Dim existe_deja As Boolean = False
                    ' VERIFICATION POUR VOIR SI UNE VALEUR DE DWG2 EXISTE DEJA DANS DWG1
                    '/////////////////////////////////////////////
                    For i_2 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
                        Dim str_det_d As String = Mydatagridview_DWG1.Item(Str_selection_repere_DWG1, i_2).Value
                        str_det_d = Mise_en_form_texte_pour_verif(str_det_d)
                        Dim Str_handle_comapre_to_DWG1 As String = Mydatagridview_DWG1.Item("DRANERO-HANDLE", i_2).Value
                        If str_det_d = Str_test_i_2_valeur_valable_on_va_tester Then
                            existe_deja = True
                            Exit For
                        End If
                    Next

                    If Not existe_deja Then
                        If Not Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value.ToString = "" Then
                        Else
                            Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value = Int_num_correspondance
                            Row_add_et_repere_sort(Mydatagridview_DWG1, Int_num_correspondance)
                            Int_num_correspondance += 1
                        End If
                    End If
                End If
            Next

            '/////////////////////////AJOUTER LES LIGNES RESTANTES
            For i_1 As Integer = 0 To Mydatagridview_DWG1.Rows.Count - 1
                ' Rows still unnumbered, such as blank repères or the DWG 2 duplicates above, each
                ' get a number and a filler in the other grid. Example: DWG 1 "A" and DWG 2
                ' "A","A" end with numbers 0 and 1, and DWG 1 gains a filler numbered 1.
                If Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value.ToString = "" Then
                    Mydatagridview_DWG1.Item("DRANERO-SORT", i_1).Value = Int_num_correspondance
                    Row_add_et_repere_sort(Mydatagridview_DWG2, Int_num_correspondance)
                    Int_num_correspondance += 1
                End If
            Next

            For i_1 As Integer = 0 To Mydatagridview_DWG2.Rows.Count - 1
                If Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value.ToString = "" Then
                    Mydatagridview_DWG2.Item("DRANERO-SORT", i_1).Value = Int_num_correspondance
                    Row_add_et_repere_sort(Mydatagridview_DWG1, Int_num_correspondance)
                    Int_num_correspondance += 1
                End If
            Next
            'ON PROCEDE AU TRI DU DATAGRIDVIEW, même si cette tâche doit être provisoire si une autre vérification a lieu
            Synchronisation_des_deux_datagridview(Mydatagridview_DWG1, Mydatagridview_DWG2)
        End If

        ' Also reached after the numbering above. The early exits lower the flag themselves.
        Bool_en_cours_d_importation = False

    End Sub
    ''' <summary>
    ''' Appends a grey read-only placeholder row carrying only the given DRANERO-SORT number, so the
    ''' other grid's row of the same number has a partner to sit beside.
    ''' </summary>
    Private Sub Row_add_et_repere_sort(ByRef Mydatagridview_DWG As DataGridView, Int_num_correspondance As Integer)
        '////////////////////////
        Dim Int_new_index_add As Integer = Mydatagridview_DWG.Rows.Add
        Mydatagridview_DWG.Item("DRANERO-SORT", Int_new_index_add).Value = Int_num_correspondance
        For i_1 As Integer = 0 To Mydatagridview_DWG.Columns.Count - 1
            Mydatagridview_DWG.Item(i_1, Int_new_index_add).Style.BackColor = Color.LightGray
        Next
        ' The integer 1 is converted to True, which makes the whole row read-only.
        Mydatagridview_DWG.Rows(Int_new_index_add).ReadOnly = 1
    End Sub

End Class
