' Runs a file-by-file comparison of the DWG files picked in OpenFileDialog_DWG and offers
' context-menu commands that prune rows from the two grids. Continuer_verification keeps a cursor,
' int_row_en_cours_verification, into the picked file names. It re-checks the current file, and
' when DataGridView_DWG2 ends up empty it logs success, then opens, loads and compares each later
' file in turn. It pauses as soon as a file leaves rows in DataGridView_DWG2. The toolbar button
' and the continue menu item both resume from that cursor.
Imports Teigha.DatabaseServices
Imports Teigha.GraphicsSystem
Imports Microsoft.VisualBasic.Logging
Imports PdfSharp.Drawing.Layout
Imports Microsoft.Office.Interop
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Colour choices for log lines; the calls in this file pass
    ''' Form_Plugins_CAD_V2.Type_Couleur_texte, not this enum.
    ''' </summary>
    Public Enum Type_Couleur_texte
        Rouge
        Vert
        Noir
        A_DEFINIR
    End Enum

    ''' <summary>
    ''' Resumes the batch from int_row_en_cours_verification, where -1 means no batch has started
    ''' and a value of FileNames.Count or more means the batch is finished.
    ''' </summary>
    Private Sub Continuer_verification()

        If int_row_en_cours_verification = -1 Then
            Exit Sub
        End If
        ' Once the end of the batch has been reached and the cursor set to Count, later calls
        ' return here without doing anything.
        If int_row_en_cours_verification > OpenFileDialog_DWG.FileNames.Count - 1 Then
            Exit Sub
        End If

        ' A file counts as done only if DataGridView_DWG2 has no rows left after the option check
        ' and the clearing step; otherwise the method returns with the cursor still on that file,
        ' so the user can resolve the rows and call again.
        Verification_option()

        Effacer_sans_reper_et_ok()

        If DataGridView_DWG2.RowCount > 0 Then
            Exit Sub
        End If

        ' A file that stopped an earlier run is saved here, on the next call, once its remaining
        ' rows have been cleared.
        If (DWG_TEMP = Nothing) = False Then
            If DWG_TEMP.Filename <> "" Then
                Form_Plugins_CAD_V2.Save_DWG(DWG_TEMP, True)
            End If
        End If
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier ") & OpenFileDialog_DWG.FileNames(int_row_en_cours_verification) & " - OK ", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Dim x_ As Integer
        ' Step past the file just accepted; inside the loop the cursor follows x_, so an early
        ' exit leaves it on the file that still has rows.
        int_row_en_cours_verification += 1
        For x_ = int_row_en_cours_verification To OpenFileDialog_DWG.FileNames.Count - 1
            int_row_en_cours_verification = x_
            ' Resets only when a document is currently loaded, meaning DWG_TEMP exists and has a
            ' file name.
            If (DWG_TEMP = Nothing) = False Then
                If DWG_TEMP.Filename <> "" Then
                    Reset_verification()
                End If
            End If
            lm_TEMP = Nothing
            Dim lm_ As LayoutHelperDevice = Nothing
            Using Class_Plugins_CAD_V2 As New Class_DRANERO_Teigha
                ' If the file cannot be opened, it is logged in red and skipped with Continue For;
                ' the Using block still disposes the helper.
                If Class_Plugins_CAD_V2.Open_DWG(DWG_TEMP, OpenFileDialog_DWG.FileNames(x_), lm_TEMP, False) = True Then


                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Ouverture fichier ") & OpenFileDialog_DWG.FileNames(x_), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)

                    ' The flag is True only while Load_Save_only_fichier_2(Str_save) runs and is
                    ' cleared before the grids are compared.
                    bool_annuler_verification = True
                    Load_Save_only_fichier_2(Str_save)
                    bool_annuler_verification = False

                    ' Compares the two grids by their repère columns and the two attribute columns
                    ' named here.
                    Vérifier_Deux_datagridview(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, -1, "Column_attributs_DWG1", "Column_attributs_DWG2")
                Else
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Impossible d'ouvrir le fichier ") & OpenFileDialog_DWG.FileNames(x_), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                    Continue For
                End If
            End Using

            Verification_option()

            Effacer_sans_reper_et_ok()

            ' Pause on this file: the cursor already equals x_, so the next call re-checks it,
            ' saves it and goes on with x_ + 1.
            If DataGridView_DWG2.RowCount > 0 Then
                Exit Sub
            End If

            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓↓", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Fichier ") & OpenFileDialog_DWG.FileNames(x_) & " - OK", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel("↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑↑", Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
        Next
        ' Reached only when no file paused the loop; it marks the batch as finished.
        int_row_en_cours_verification = OpenFileDialog_DWG.FileNames.Count

    End Sub
#Region "BUTTON"
#Region "tableau"
    Private Sub ToolStripButton_actu_tableau_Click(sender As Object, e As EventArgs) Handles ToolStripButton_actu_tableau.Click
        Actualiser_tableau_1()
    End Sub

    Private Sub ToolStripButton_actualiser_tableau_verif_Click(sender As Object, e As EventArgs) Handles ToolStripButton_actualiser_tableau_verif.Click
        Actualiser_tableau_2()
    End Sub


    ''' <summary>
    ''' The toolbar button and the menu item share this handler and both resume the batch.
    ''' </summary>
    Private Sub ToolStripButton_verifier_Click(sender As Object, e As EventArgs) Handles ToolStripButton_verifier.Click, ContinuerVérificationToolStripMenuItem.Click
        Continuer_verification()
    End Sub

#End Region
#End Region
#Region "CONTEXTUEL MENU DATAEGRIDVIEW"
    Private Sub VérifierTenantDWG1Colonne2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VérifierTenantDWG1Colonne2ToolStripMenuItem.Click

    End Sub
    ''' <summary>
    ''' Deletes every row of DataGridView_DWG1 whose cell, in the first selected cell's column,
    ''' equals that cell's value; only SelectedCells(0) is used.
    ''' </summary>
    Private Sub SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesAvecLaMêmeValeurToolStripMenuItem.Click
        If DataGridView_DWG1.SelectedCells.Count - 1 = -1 Then
            Exit Sub
        End If
        Dim str_ As String = ""
        str_ = DataGridView_DWG1.SelectedCells.Item(0).Value
        Dim int_ As Integer
        int_ = DataGridView_DWG1.SelectedCells.Item(0).ColumnIndex
        Dim x_ As Integer
        ' The For bound is fixed at the starting row count. Each pass deletes at most one row, and
        ' x_ -= 1 makes Next repeat the same pass. For example, with rows A,B,A and A selected,
        ' the passes at x_=0 remove row 0 and then the last A, a third pass finds no match, and
        ' only B remains.
        For x_ = 0 To DataGridView_DWG1.RowCount - 1
            If x_ >= 0 Then
                ' As rows disappear, RowCount shrinks, and later passes whose x_ now exceeds the
                ' last row index are skipped.
                If x_ <= DataGridView_DWG1.RowCount - 1 Then
                    Dim y_ As Integer
                    For y_ = 0 To DataGridView_DWG1.Rows.Count - 1

                        If DataGridView_DWG1.Item(int_, y_).Value = str_ Then
                            DataGridView_DWG1.Rows.RemoveAt(y_)
                            x_ -= 1
                            Exit For

                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same removal as for DataGridView_DWG1, applied to DataGridView_DWG2 with its first selected
    ''' cell.
    ''' </summary>
    Private Sub SupprimerLesLignesAvecLesMêmesValeursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesAvecLesMêmesValeursToolStripMenuItem.Click
        If DataGridView_DWG2.SelectedCells.Count - 1 = -1 Then
            Exit Sub
        End If
        Dim str_ As String = ""
        str_ = DataGridView_DWG2.SelectedCells.Item(0).Value
        Dim int_ As Integer
        int_ = DataGridView_DWG2.SelectedCells.Item(0).ColumnIndex
        Dim x_ As Integer
        For x_ = 0 To DataGridView_DWG2.RowCount - 1
            If x_ >= 0 Then
                If x_ <= DataGridView_DWG2.RowCount - 1 Then
                    Dim y_ As Integer
                    For y_ = 0 To DataGridView_DWG2.Rows.Count - 1

                        If DataGridView_DWG2.Item(int_, y_).Value = str_ Then
                            DataGridView_DWG2.Rows.RemoveAt(y_)
                            x_ -= 1
                            Exit For

                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Keeps only the rows whose cell in the selected column equals the first selected cell's
    ''' value, one deletion per pass. For example, with rows A,B,C and A selected, B and then C are
    ''' removed, leaving A.
    ''' </summary>
    Private Sub SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesSANSLaMêmeValeurToolStripMenuItem.Click
        If DataGridView_DWG1.SelectedCells.Count - 1 = -1 Then
            Exit Sub
        End If
        Dim str_ As String = ""
        str_ = DataGridView_DWG1.SelectedCells.Item(0).Value
        Dim int_ As Integer
        int_ = DataGridView_DWG1.SelectedCells.Item(0).ColumnIndex
        Dim x_ As Integer
        For x_ = 0 To DataGridView_DWG1.RowCount - 1
            If x_ >= 0 Then
                If x_ <= DataGridView_DWG1.RowCount - 1 Then
                    Dim y_ As Integer
                    Dim bool_statut_delete As Boolean = False
                    For y_ = 0 To DataGridView_DWG1.Rows.Count - 1

                        ' The selected cell's own row always matches, so at least that row
                        ' survives.
                        If Not (DataGridView_DWG1.Item(int_, y_).Value = str_) Then
                            DataGridView_DWG1.Rows.RemoveAt(y_)
                            x_ -= 1
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same filtering as for DataGridView_DWG1, applied to DataGridView_DWG2 and its first selected
    ''' cell.
    ''' </summary>
    Private Sub SupprimerLesLignesSANSLaMêmesValeursToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SupprimerLesLignesSANSLaMêmesValeursToolStripMenuItem.Click
        If DataGridView_DWG2.SelectedCells.Count - 1 = -1 Then
            Exit Sub
        End If
        Dim str_ As String = ""
        str_ = DataGridView_DWG2.SelectedCells.Item(0).Value
        Dim int_ As Integer
        int_ = DataGridView_DWG2.SelectedCells.Item(0).ColumnIndex
        Dim x_ As Integer
        For x_ = 0 To DataGridView_DWG2.RowCount - 1
            If x_ >= 0 Then
                If x_ <= DataGridView_DWG2.RowCount - 1 Then
                    Dim y_ As Integer
                    Dim bool_statut_delete As Boolean = False
                    For y_ = 0 To DataGridView_DWG2.Rows.Count - 1

                        If Not (DataGridView_DWG2.Item(int_, y_).Value = str_) Then
                            DataGridView_DWG2.Rows.RemoveAt(y_)
                            x_ -= 1
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
    End Sub

#End Region


End Class
