' Compares two drawings whose data sit in DataGridView_DWG1 and DataGridView_DWG2, where a
' verification pass colours each cell: LightGreen for identical, LightSalmon for a value that
' differs, and LightYellow for a value not found on the other side. The code here filters rows by
' those colours, copies the other drawing's value from a cell's tooltip into that cell, builds the
' column mapping held in DataGridView_correspondance, and reloads or re-checks the grids. Reloads
' follow a fixed chain: clear the grid, Importation_cables,
' Repérerer_deux_datagridivew_pour_synchronisation, set bool_annuler_verification to False, then
' Vérifier_Deux_datagridview. State shared across handlers includes DWG_TEMP for the second
' drawing and the flags bool_annuler_verification, Bool_en_cours_d_importation and
' bool_en_cours_douverture.
Option Explicit On
Imports System.Windows.Forms
Imports Teigha
Imports Teigha.DatabaseServices
Imports Teigha.Runtime
Imports Microsoft.Office.Interop
Imports Teigha.GraphicsInterface
Imports Teigha.Geometry
Imports Teigha.Colors
Imports System.Drawing
Imports Color = System.Drawing.Color

Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Removes every row that has at least one LightYellow cell (value not found on the other side)
    ''' outside the columns whose name contains "DRANERO". bool_ligne_correct, set below, marks the row
    ''' for removal.
    ''' </summary>
    Private Sub Supprimer_lignes_Introuvables_DWG(My_DataGridView As DataGridView)
        Dim j As Integer
        Dim i As Integer
        Dim bool_ligne_correct As Boolean
        Dim nb_total_colonne As Integer
        Dim bool_dois_etre_effacer As Boolean
        bool_dois_etre_effacer = False
        ' The last column index is read once, because removing rows leaves the set of columns
        ' unchanged.
        nb_total_colonne = My_DataGridView.Columns.Count - 1
        i = 0
        ' Rows.Count is read again on every pass, so the loop ends correctly as rows disappear.
        ' After RemoveAt, i steps back by one so the following increment revisits the row that
        ' slid into index i. Example: rows A, B, C with A and B marked. At i=0 A is removed and i
        ' goes to -1 and back to 0, where B is found and removed. C is then kept at 0, and i ends
        ' at 1, which equals Count.
        Do Until i = My_DataGridView.Rows.Count
            'test pour toutes les colonnes
            bool_ligne_correct = False
            For j = 0 To nb_total_colonne
                ' Columns whose name contains "DRANERO" never affect the decision, whatever their
                ' colour.
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then 'j'ai oublier a quoi cela sert
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightYellow Then
                        bool_ligne_correct = True
                        Exit For
                    End If
                End If
            Next
            If bool_ligne_correct = True Then
                My_DataGridView.Rows.RemoveAt(i)
                i = i - 1
            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Removes a row only when none of its non-DRANERO cells is LightSalmon or LightYellow and at least
    ''' one is LightGreen. Rows with no coloured cell are kept. bool_contien_aumoin_une_erreur
    ''' records a LightGreen cell.
    ''' </summary>
    Private Sub Supprimer_lignes_sans_erreurs_DWG(My_DataGridView As DataGridView)
        Dim j As Integer
        Dim i As Integer
        Dim bool_ligne_correct As Boolean
        Dim nb_total_colonne As Integer
        Dim bool_contien_aumoin_une_erreur As Boolean
        i = 0
        Do Until i = My_DataGridView.Rows.Count
            'test pour toutes les colonnes
            bool_ligne_correct = True
            bool_contien_aumoin_une_erreur = False
            nb_total_colonne = My_DataGridView.Columns.Count - 1
            For j = 0 To nb_total_colonne
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then 'j'ai oublier a quoi cela sert
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightSalmon Then
                        bool_ligne_correct = False
                        Exit For
                    End If

                End If

                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightYellow Then
                        bool_ligne_correct = False
                        Exit For
                    End If
                End If

                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightGreen Then
                        bool_contien_aumoin_une_erreur = True
                    Else
                    End If
                End If


            Next
            ' Both flags must hold for removal; the decrement followed by the increment below
            ' makes the next pass re-examine the row that moved up into index i.
            If bool_ligne_correct = True Then
                If bool_contien_aumoin_une_erreur = True Then
                    My_DataGridView.Rows.RemoveAt(i)
                    i = i - 1
                End If

            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' A row is removed only when it has a LightGreen cell and no LightSalmon or LightYellow cell
    ''' among its non-DRANERO columns.
    ''' </summary>
    Private Sub Supprimer_lignes_avec_ce_tenant(My_DataGridView As DataGridView, Str_Tenant As String)
        Dim j As Integer
        Dim i As Integer
        Dim bool_ligne_correct As Boolean
        Dim nb_total_colonne As Integer
        Dim bool_contien_aumoin_une_erreur As Boolean

        i = 0
        ' Same column-by-column colour scan and removal rule as Supprimer_lignes_sans_erreurs_DWG,
        ' applied to the grid passed in.
        Do Until i = My_DataGridView.Rows.Count
            bool_ligne_correct = True
            bool_contien_aumoin_une_erreur = False
            nb_total_colonne = My_DataGridView.Columns.Count - 1
            For j = 0 To nb_total_colonne
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then 'j'ai oublier a quoi cela sert
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightSalmon Then
                        bool_ligne_correct = False
                        Exit For
                    End If

                End If
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightYellow Then
                        bool_ligne_correct = False
                        Exit For
                    End If
                End If
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightGreen Then
                        bool_contien_aumoin_une_erreur = True
                    Else
                    End If
                End If

            Next
            If bool_ligne_correct = True Then
                If bool_contien_aumoin_une_erreur = True Then
                    My_DataGridView.Rows.RemoveAt(i)
                    i = i - 1
                End If
            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Removes a row only when at least one non-DRANERO cell is LightYellow and none is LightSalmon
    ''' or LightGreen. Example: Yellow, Yellow is removed; Yellow, Green is kept; a row with no
    ''' coloured cell is kept because the error flag stays False.
    ''' </summary>
    Private Sub Supprimer_lignes_introuvable(My_DataGridView As DataGridView)
        Dim j As Integer
        Dim i As Integer
        Dim bool_ligne_correct As Boolean
        Dim nb_total_colonne As Integer
        Dim bool_contien_aumoin_une_erreur As Boolean
        i = 0
        Do Until i = My_DataGridView.Rows.Count
            'test pour toutes les colonnes
            bool_ligne_correct = True
            bool_contien_aumoin_une_erreur = False
            nb_total_colonne = My_DataGridView.Columns.Count - 1
            For j = 0 To nb_total_colonne
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then 'j'ai oublier a quoi cela sert
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightSalmon Then 'Rouge designe un tenant differrent
                        bool_ligne_correct = False
                        Exit For
                    End If

                End If
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    ' A yellow cell does not stop the scan, so a LightSalmon or LightGreen cell in
                    ' a later column still ends it with the row kept.
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightYellow Then 'jaune designe une cellule non touvable de l'autre cote
                        bool_ligne_correct = True
                        bool_contien_aumoin_une_erreur = True
                    End If
                End If
                If My_DataGridView.Columns(j).Name.Contains("DRANERO") = False Then
                    If My_DataGridView.Item(j, i).Style.BackColor = Color.LightGreen Then
                        bool_ligne_correct = False
                        Exit For
                    Else
                    End If
                End If

            Next
            If bool_ligne_correct = True Then
                If bool_contien_aumoin_une_erreur = True Then
                    My_DataGridView.Rows.RemoveAt(i)
                    i = i - 1
                End If

            End If
            i = i + 1
        Loop
    End Sub
    ''' <summary>
    ''' Reloads DWG2 from DWG_TEMP and runs the full chain of clear, import, pair and verify. It
    ''' returns early when no verification drawing is loaded or its file name is empty.
    ''' </summary>
    Private Sub Actualiser_tableau_2()
        If DWG_TEMP = Nothing Then
            Exit Sub
        Else

            If DWG_TEMP.Filename = "" Then
                Exit Sub
            End If
        End If
        DataGridView_DWG2.Rows.Clear()
        Me.Importation_cables(DWG_TEMP, DataGridView_DWG2, CheckedListBox_liste_bloc_DWG2)
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
        ' The flag is cleared right before Vérifier_Deux_datagridview here and in every other
        ' caller in this file.
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub
    Private Sub ToolStripMenuItem_DWG2_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_DWG2.Click
        ' bool_annuler_verification stays True while the transfer edits DWG2 cells. It is cleared
        ' before the explicit verification that follows; every transfer handler here uses this
        ' same bracket.
        bool_annuler_verification = True
        ' False limits the transfer to the first selected cell of DWG2; DWG1 is the grid whose
        ' matching tooltips are reset to identical.
        Transfere_info_entre_fichier(DataGridView_DWG2, DataGridView_DWG1, False)
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub ContextMenuStrip_clique_droit__DWG1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_clique_droit__DWG1.Opening
        ' The menu item is offered only for a LightSalmon cell in an editable column, labelled
        ' with that cell's tooltip above a separator. With no selected cell, its visibility is
        ' left as it was.
        If DataGridView_DWG1.SelectedCells.Count > 0 Then
            If DataGridView_DWG1.SelectedCells(0).Style.BackColor = Color.LightSalmon Then
                If DataGridView_DWG1.Columns(DataGridView_DWG1.SelectedCells(0).ColumnIndex).ReadOnly = False Then
                    Me.ToolStripMenuItem_DWG1.Visible = True
                    Me.ToolStripMenuItem_DWG1.Text = DataGridView_DWG1.SelectedCells(0).ToolTipText & vbNewLine & " -------------- " & vbNewLine & R("Importer la valeur")
                Else
                    Me.ToolStripMenuItem_DWG1.Visible = False
                End If
            Else
                Me.ToolStripMenuItem_DWG1.Visible = False
            End If
        End If
    End Sub

    Private Sub ToolStripMenuItem_DWG1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_DWG1.Click
        bool_annuler_verification = True
        Transfere_info_entre_fichier(DataGridView_DWG1, DataGridView_DWG2, False)
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub ContextMenuStrip_clique_droit__DWG2_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_clique_droit__DWG2.Opening
        ' Mirror of the DWG1 handler, driving ToolStripMenuItem_DWG2 from the first selected cell
        ' of DWG2.
        If DataGridView_DWG2.SelectedCells.Count > 0 Then
            If DataGridView_DWG2.SelectedCells(0).Style.BackColor = Color.LightSalmon Then
                If DataGridView_DWG2.Columns(DataGridView_DWG2.SelectedCells(0).ColumnIndex).ReadOnly = False Then
                    Me.ToolStripMenuItem_DWG2.Visible = True
                    Me.ToolStripMenuItem_DWG2.Text = DataGridView_DWG2.SelectedCells(0).ToolTipText & vbNewLine & " -------------- " & vbNewLine & R("Importer la valeur")
                Else
                    Me.ToolStripMenuItem_DWG2.Visible = False
                End If
            Else
                Me.ToolStripMenuItem_DWG2.Visible = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Overwrites LightSalmon cells of My_DataGridView_A_modifier with the value carried in their
    ''' own tooltip and marks them LightGreen. It then turns LightGreen every cell of
    ''' My_DataGridView_Model whose tooltip equals the text the counterpart cell would carry.
    ''' </summary>
    Private Sub Transfere_info_entre_fichier(My_DataGridView_A_modifier As DataGridView, My_DataGridView_Model As DataGridView, bool_All_select As Boolean)
        Dim str_ancien, str_Nouveau As String
        Dim str_resultat As String
        Dim l As Integer
        Dim k As Integer
        ' Math.Min(0, Count-1) gives -1 when nothing is selected, so the loop is skipped, and 0
        ' otherwise, so only the first selected cell is handled. bool_All_select widens the range
        ' to every selected cell.
        l = Math.Min(0, My_DataGridView_A_modifier.SelectedCells.Count - 1)
        If bool_All_select = True Then
            l = My_DataGridView_A_modifier.SelectedCells.Count - 1
        End If
        For k = 0 To l
            If My_DataGridView_A_modifier.SelectedCells(k) Is Nothing = False Then
                If My_DataGridView_A_modifier.SelectedCells(k).Style.BackColor = Color.LightSalmon Then
                    Dim str_separe() As String
                    ' The tooltip is read as lines: piece 1 is reused in the rebuilt counterpart
                    ' text below, and pieces 2 onward form the replacement value.
                    str_separe = My_DataGridView_A_modifier.SelectedCells(k).ToolTipText.Split(vbNewLine)
                    If str_separe.Length < 2 Then
                        Continue For
                    End If

                    str_ancien = My_DataGridView_A_modifier.SelectedCells(k).Value
                    str_Nouveau = str_separe(2).Replace(vbLf, "")
                    If str_separe.Length >= 3 Then
                        ' Pieces 3 onward are appended, and each vbLf in the joined text then
                        ' becomes vbNewLine, so a value spanning several tooltip lines keeps its
                        ' line breaks.
                        For i = 3 To UBound(str_separe)
                            str_Nouveau = str_Nouveau & str_separe(i) 'J'ai inséré ce contenu pour resoudre le "Cannot call substring with a start index of '33' and length '-1"
                        Next
                        str_Nouveau = str_Nouveau.Replace(vbLf, vbNewLine)
                    End If
                    My_DataGridView_A_modifier.SelectedCells(k).Value = str_Nouveau
                    My_DataGridView_A_modifier.SelectedCells(k).Style.BackColor = Color.LightGreen
                    My_DataGridView_A_modifier.SelectedCells(k).ToolTipText = R("Valeur présente et identique")
                    ' The counterpart's tooltip is expected to be this heading, the same piece 1
                    ' and this cell's old value, each on its own line. The whole model grid is
                    ' scanned, and every exact match, not just the first, is reset to identical.
                    str_resultat = R("Valeur de l'autre fichier ") & vbNewLine & str_separe(1).Replace(vbLf, "") & vbNewLine & str_ancien   'dois recréer la chaine de caractère que l'on fait dans le tooltip dans la code
                    For j = 0 To My_DataGridView_Model.Columns.Count - 1
                        For i = 0 To My_DataGridView_Model.Rows.Count - 1
                            If My_DataGridView_Model.Item(j, i).ToolTipText = str_resultat Then
                                My_DataGridView_Model.Item(j, i).ToolTipText = R("Valeur présente et identique")
                                My_DataGridView_Model.Item(j, i).Style.BackColor = Color.LightGreen
                            End If
                        Next
                    Next
                End If
            End If
        Next

    End Sub

    Private Sub ToolStrip_effacer_lignes_sans_reperes_DWG2_Click(sender As Object, e As EventArgs) Handles ToolStrip_effacer_lignes_sans_reperes_DWG2.Click
        ' Bool_en_cours_d_importation is raised during the deletions; the DWG1 block list
        ' ItemCheck handler reads it to skip its list box refresh.
        Bool_en_cours_d_importation = True
        Dim classe_nettoyage_ligne_incomplete As New Class_Tools_Datagridview
        ' Rows whose marker column equals "" are deleted from both grids, and only then are the
        ' two grids paired again.
        classe_nettoyage_ligne_incomplete.EffacerLignesSelonCondition(Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG2, "=", "")
        classe_nettoyage_ligne_incomplete.EffacerLignesSelonCondition(Me.DataGridView_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG1, "=", "")

        Bool_en_cours_d_importation = False
        Repérerer_deux_datagridivew_pour_synchronisation(Me.DataGridView_DWG1, Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub TestToolStripMenuItem_Click(sender As Object, e As EventArgs)
        For i = 0 To DataGridView_DWG1.Columns.Count - 1
            DataGridView_DWG1.Columns(i).Visible = True
        Next
    End Sub


    Private Sub ComboBox_Repere_carnet_cables_1_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Both combo handlers pass their own grid, the mapping grid and that grid's marker column
        ' name to Maj_datagridview_repere_unique; the combo selection itself is not read here.
        Me.Maj_datagridview_repere_unique(Me.DataGridView_DWG1, Me.DataGridView_correspondance, Me.STR_VAR_Name_Colonne_REPERE_DWG1)
    End Sub

    Private Sub ComboBox_Repere_Verification_1_SelectedIndexChanged(sender As Object, e As EventArgs)
        Me.Maj_datagridview_repere_unique(Me.DataGridView_DWG2, Me.DataGridView_correspondance, Me.STR_VAR_Name_Colonne_REPERE_DWG2)
    End Sub

    Private Sub OuvrirToolStripButton_ouvrir_verification_Click(sender As Object, e As EventArgs) Handles OuvrirToolStripButton_ouvrir_verification.Click
        Me.Ouvrir_fichier_dwg_verification()
    End Sub

    Private Sub Button_definir_carnet_cables_Click(sender As Object, e As EventArgs)
        ' Loads DWG1 from the drawing held by Form_Plugins_CAD_V2 and pairs the grids; unlike the
        ' other reload paths, no verification follows.
        Me.Importation_cables(My.Forms.Form_Plugins_CAD_V2.DWG1, Me.DataGridView_DWG1, Me.CheckedListBox_liste_bloc_DWG1)
        Me.Repérerer_deux_datagridivew_pour_synchronisation(Me.DataGridView_DWG1, Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub Button_definir_bloc_verification_Click(sender As Object, e As EventArgs)
        Me.Ouvrir_fichier_dwg_verification()
    End Sub

    ''' <summary>
    ''' Handling DataError, even with an empty body, keeps the mapping grid from showing its default
    ''' error dialog for bad cell values.
    ''' </summary>
    Private Sub DataGridView_correspondance_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles DataGridView_correspondance.DataError
    End Sub

    ''' <summary>
    ''' Builds the mapping with one row per visible non-DRANERO column of DWG1, appended after any rows
    ''' already present. The DWG2 side is filled only when DWG2 has a column with exactly that name.
    ''' </summary>
    Private Sub Essaie_de_completer_tableau_correspondance()
        Dim j As Integer
        Dim i As Integer
        Dim bool_pas_de_nouveau_nom As Integer

        For i = 0 To Me.DataGridView_DWG1.ColumnCount - 1
            If Me.DataGridView_DWG1.Columns(i).Visible = True Then
                If Me.DataGridView_DWG1.Columns(i).Name.Contains("DRANERO") = False Then
                    ' Rows.Add returns the index of the new row, which is used to write its DWG1
                    ' column name.
                    j = Me.DataGridView_correspondance.Rows.Add()
                    Me.DataGridView_correspondance.Item("Column_attributs_DWG1", j).Value = Me.DataGridView_DWG1.Columns(i).Name
                End If
            End If
        Next

        ' This pass covers every mapping row, including rows present before the call, and writes
        ' the DWG2 name only when a DWG2 column has exactly that name; otherwise the cell keeps
        ' what it held.
        For i = 0 To Me.DataGridView_correspondance.Rows.Count - 1
            Dim str_nom_attributs As String
            str_nom_attributs = Me.DataGridView_correspondance.Item("Column_attributs_DWG1", i).Value
            For j = 0 To Me.DataGridView_DWG2.Columns.Count - 1
                If Me.DataGridView_DWG2.Columns(j).Name = str_nom_attributs Then
                    Me.DataGridView_correspondance.Item("Column_attributs_DWG2", i).Value = str_nom_attributs
                End If
            Next
        Next


        ' Rows whose DWG2 side is still empty are removed, so only names matched in DWG2 survive;
        ' in Visual Basic a Nothing value compared with "" counts as equal, so never-filled cells
        ' are removed too. After a removal, i steps back and is clamped at 0 so the row that moved
        ' up is tested. The loop ends once i reaches Rows.Count.
        bool_pas_de_nouveau_nom = 0
        i = 0
        Do While bool_pas_de_nouveau_nom = 0
            If Me.DataGridView_correspondance.Rows.Count > i Then
                If Me.DataGridView_correspondance.Item("Column_attributs_DWG2", i).Value = "" Then
                    Me.DataGridView_correspondance.Rows.RemoveAt(i)
                    i = i - 1
                Else
                    i = i + 1
                End If
                If i < 0 Then
                    i = 0
                End If
            Else
                bool_pas_de_nouveau_nom = 1
            End If
        Loop
    End Sub

    Private Sub CheckedListBox_Verification_SelectedIndexChanged(sender As Object, e As EventArgs)
        ' Re-runs the comparison only when a verification drawing with a file name is loaded.
        If DWG_TEMP = Nothing Then
            Exit Sub
        Else
            If DWG_TEMP.Filename = "" Then
                Exit Sub
            End If
        End If
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")

    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs)
        DataGridView_DWG2.AutoResizeColumns()
    End Sub

    Private Sub Button_re_verifier_Click(sender As Object, e As EventArgs)
        If DWG_TEMP = Nothing Then
            Exit Sub
        Else
            If DWG_TEMP.Filename = "" Then
                Exit Sub
            End If
        End If
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub
    Private Sub Button_save_as_plugin_Click(sender As Object, e As EventArgs) Handles Button_save_as_plugin.Click
        ' Le texte de sauvegarde (Str_save) est recréé puis enregistré dans un fichier DRANERO.
        Creer_save()
        If SaveFileDialog_DRANERO.ShowDialog() = DialogResult.OK Then
            ' WriteAllText replaces any existing file of that name; cancelling the dialog writes
            ' nothing, although Creer_save has already run.
            IO.File.WriteAllText(SaveFileDialog_DRANERO.FileName, Str_save)
        End If
    End Sub
    Private Sub DataGridView_Carnet_Cables_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DWG1.CellContentClick
    End Sub
    Private Sub ToolStripMenuItem_corriger_all_Click(sender As Object, e As EventArgs)
        bool_annuler_verification = True
        ' The error import runs even without a verification drawing; only the re-check after it
        ' depends on DWG_TEMP.
        Me.Importer_ensemble_erreur(Me.DataGridView_DWG1, Me.DataGridView_DWG2)
        bool_annuler_verification = False
        If DWG_TEMP = Nothing Then
            Exit Sub
        Else
            If DWG_TEMP.Filename = "" Then
                Exit Sub
            End If
        End If
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem1.Click
        bool_annuler_verification = True
        ' True hands every selected cell of DWG2 to the transfer, with DWG1 as the grid whose
        ' matching tooltips are reset; the next handler does the reverse.
        Transfere_info_entre_fichier(DataGridView_DWG2, DataGridView_DWG1, True)
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CorrigerLensembleDesErreursSélectionnéesToolStripMenuItem.Click
        bool_annuler_verification = True
        Transfere_info_entre_fichier(DataGridView_DWG1, DataGridView_DWG2, True)
        bool_annuler_verification = False
        Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub


    Private Sub SupprimerLesCellulesNonSélectionnéesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesCellulesNonSélectionnéesToolStripMenuItem.Click
        ' This handler prunes DWG2 and the one below prunes DWG1; both pair the grids again
        ' afterwards but do not re-verify.
        Me.Supprimer_lignes_non_selectione(Me.DataGridView_DWG2)
        Me.Repérerer_deux_datagridivew_pour_synchronisation(Me.DataGridView_DWG1, Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub
    ''' <summary>
    ''' Keeps only rows that own at least one selected cell and removes all others.
    ''' </summary>
    Private Sub Supprimer_lignes_non_selectione(DataGridView_1 As DataGridView)
        Dim isSelected As Boolean
        Dim i As Integer
        Dim j As Integer
        ' The For bound is fixed at the starting row count while rows are removed inside the loop.
        ' The range checks skip indices beyond the shrunken grid, and i steps back after each
        ' removal. Example: four rows with only the last selected. Rows 0 to 2 are removed one by
        ' one at index 0, the kept row ends at index 0, and i values 1 to 3 fall outside the grid
        ' and do nothing.
        For i = 0 To DataGridView_1.RowCount - 1
            If i >= 0 Then
                If i <= DataGridView_1.RowCount - 1 Then
                    isSelected = False
                    For j = 0 To DataGridView_1.SelectedCells.Count - 1
                        If DataGridView_1.SelectedCells(j).RowIndex = i Then
                            isSelected = True
                            Exit For
                        End If
                    Next
                    If isSelected = False Then
                        DataGridView_1.Rows.RemoveAt(i)
                        i = i - 1
                    End If
                Else

                End If
            Else
            End If
        Next
    End Sub
    Private Sub SupprimerLesLignesNonSélectionnéesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesNonSélectionnéesToolStripMenuItem.Click
        Me.Supprimer_lignes_non_selectione(Me.DataGridView_DWG1)
        Me.Repérerer_deux_datagridivew_pour_synchronisation(Me.DataGridView_DWG1, Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
    End Sub

    Private Sub Button_Ajouter_ligne_Click(sender As Object, e As EventArgs) Handles Button_Ajouter_ligne.Click
        ' Adds an empty mapping row, to be filled from the two list boxes below.
        Me.DataGridView_correspondance.Rows.Add()
    End Sub

    Private Sub ListBox_carnet_cables_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_carnet_cables.SelectedIndexChanged


        ' The chosen list entry goes into the first selected cell of the mapping grid, whichever
        ' column that cell belongs to.
        If Me.DataGridView_correspondance.SelectedCells.Count > 0 Then
            Me.DataGridView_correspondance.SelectedCells(0).Value = Me.ListBox_carnet_cables.SelectedItem
        End If

    End Sub

    Private Sub TabControl_etude_electrique_DoubleClick(sender As Object, e As EventArgs) Handles TabControl_etude_electrique.DoubleClick

    End Sub

    Private Sub ListBox_vérification_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox_vérification.SelectedIndexChanged

        If Me.DataGridView_correspondance.SelectedCells.Count > 0 Then
            Me.DataGridView_correspondance.SelectedCells(0).Value = Me.ListBox_vérification.SelectedItem
        End If
    End Sub
    Private Sub Button_analyser_parametre_Click(sender As Object, e As EventArgs) Handles Button_analyser_parametre.Click
        ' Analyser_Paramatres_comparaison decides everything. On True the button turns Green, DWG1
        ' is reloaded, and when a verification drawing exists DWG2 is reloaded, paired and
        ' verified; on False it turns Tomato and no grid is touched.
        If Me.Analyser_Paramatres_comparaison = True Then
            Me.Button_analyser_parametre.BackColor = Color.Green
            Me.DataGridView_DWG1.Rows.Clear()

            Me.Importation_cables(My.Forms.Form_Plugins_CAD_V2.DWG1, Me.DataGridView_DWG1, Me.CheckedListBox_liste_bloc_DWG1)

            ' Only DWG_TEMP being set is tested here, not its file name as in the other reload
            ' paths.
            If (DWG_TEMP = Nothing) = False Then
                Me.DataGridView_DWG2.Rows.Clear()
                Me.Importation_cables(Me.DWG_TEMP, Me.DataGridView_DWG2, Me.CheckedListBox_liste_bloc_DWG2)
                Repérerer_deux_datagridivew_pour_synchronisation(Me.DataGridView_DWG1, Me.DataGridView_DWG2, Me.STR_VAR_Name_Colonne_REPERE_DWG1, Me.STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")
                bool_annuler_verification = False

                Me.Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
            End If
        Else
            Me.Button_analyser_parametre.BackColor = Color.Tomato
        End If
    End Sub

    Private Sub ToolStripMenuItem_importer_attributs_Click(sender As Object, e As EventArgs)
        ' Imports attributes into DWG1 from the drawing held by Form_Plugins_CAD_V2; the DWG2
        ' counterpart below runs only when DWG_TEMP is set.
        Importation_Attribut_dans_carnet_cables(My.Forms.Form_Plugins_CAD_V2.DWG1, Me.DataGridView_DWG1, Me.CheckedListBox_liste_bloc_DWG1, True)
    End Sub

    Private Sub ToolStripButton_importer_attributs_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub ToolStripMenuItem_importer_att_suivant_pos_Click(sender As Object, e As EventArgs)
        If (DWG_TEMP = Nothing) = False Then
            Importation_Attribut_dans_carnet_cables(DWG_TEMP, Me.DataGridView_DWG2, Me.CheckedListBox_liste_bloc_DWG2, True)
        End If
    End Sub


    Private Sub Button_save_plugin_Click(sender As Object, e As EventArgs) Handles Button_save_plugin.Click
        ' Only rebuilds Str_save; nothing is written to disk here, unlike
        ' Button_save_as_plugin_Click.
        Creer_save()
    End Sub

    Private Sub CheckedListBox_liste_bloc_DWG1_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox_liste_bloc_DWG1.ItemCheck
        ' While a file is being opened, the handler returns before even updating the count label.
        If bool_en_cours_douverture = True Then
            Exit Sub
        End If
        If Bool_en_cours_d_importation = False Then
            ' Both column list boxes are refreshed from their grids, except while an import or the
            ' row cleanup holds Bool_en_cours_d_importation.
            Me.Mise_a_jour_liste_colonne_LISTEBOX(Me.ListBox_carnet_cables, Me.DataGridView_DWG1)
            Me.Mise_a_jour_liste_colonne_LISTEBOX(Me.ListBox_vérification, Me.DataGridView_DWG2)
        End If
        ' ItemCheck is raised before the clicked item's new state is applied, so GetItemChecked
        ' still reports the previous state of that item when this label is built.
        Me.Label_Nbr_fichier_1.Text = Nbr_element_cocher(Me.CheckedListBox_liste_bloc_DWG1) & R(" Sélectioné(s)")

    End Sub
    ''' <summary>
    ''' Counts checked items by walking every index; an empty list gives 0.
    ''' </summary>
    Private Function Nbr_element_cocher(ByVal CheckedListBox_liste_bloc As CheckedListBox) As Integer
        Dim j As Integer
        Dim nbr_elem_cocher As Integer
        nbr_elem_cocher = 0
        For j = 0 To CheckedListBox_liste_bloc.Items.Count - 1
            If CheckedListBox_liste_bloc.GetItemChecked(j) = True Then
                nbr_elem_cocher = nbr_elem_cocher + 1
            End If
        Next
        Return nbr_elem_cocher
    End Function

    Private Sub Button_reinitialialiser_Click(sender As Object, e As EventArgs) Handles Button_reinitialialiser.Click
        ' Resets the mapping side only: the list boxes, mapping grid, comment and both block lists
        ' are emptied, while DWG1 and DWG2 keep their rows.
        Me.ListBox_carnet_cables.Items.Clear()
        Me.ListBox_vérification.Items.Clear()
        Me.DataGridView_correspondance.Rows.Clear()
        Me.RichTextBox_commentaire.Text = R("")
        Me.CheckedListBox_liste_bloc_DWG2.Items.Clear()
        Me.CheckedListBox_liste_bloc_DWG1.Items.Clear()
        My.Forms.Form_Plugins_CAD_V2.Maj_texte_information_logiciel(R("Réinitialisation "), Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
    End Sub

End Class
