' Pushes the title-block values typed on this form into the drawing grid rows of every checked
' sheet, and runs bulk edits that fill one field across all sheets. Each sheet item in the checked
' list ends with a handle after its last space. Écriture_valeurs uses that handle to find the
' matching row of DataGridView_DWG_BD1 and writes into the named columns. Because it writes to
' every checked item, the bulk routines uncheck all items, check one at a time, write, uncheck it,
' and finally re-check everything before calling Reset_valeurs, Activer_TextBox_Selon_Colonne and
' lecteur_des_données in that order. The shared flags bool_en_cours_import (suppresses writes) and
' bool_modification (triggers the save on closing) tie the write path to the closing handler.
Imports Newtonsoft.Json
Imports System.Diagnostics.Eventing
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Teigha.DatabaseServices

Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears every check mark and then reloads the form with nothing selected, so the fields no
    ''' longer reflect any sheet.
    ''' </summary>
    Private Sub ToolStripButton_décocher_cartouche_Click(sender As Object, e As EventArgs) Handles ToolStripButton_décocher_cartouche.Click

        For i = 0 To CheckedListBox_Cartouches.Items.Count - 1
            CheckedListBox_Cartouches.SetItemChecked(i, False) ' décoche tous les items
        Next

        ' The same three-call refresh, in this order, closes every routine in this file that
        ' changes which items are checked.
        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

#Region "ECRITURE DES INFOS DANS LE DWG"

    ''' <summary>
    ''' Writes Str_valeur into the column or columns named by Str_Nom_colonne, on the grid row of
    ''' every checked sheet. The row is found by comparing the handle column with the last
    ''' space-separated token of the list item. For example, if the item text is "Folio 3 - Plan RDC
    ''' - 2A7", the handle is "2A7". The first row whose handle text equals it receives the value.
    ''' Str_Nom_colonne may list several columns separated by backslashes, such as "A\B", and each
    ''' listed column that exists is updated.
    ''' </summary>
    Private Sub Écriture_valeurs(Str_Nom_colonne As String, Str_valeur As String)

        ' ne rien faire pendant l'import
        If bool_en_cours_import = True Then
            ' While an import fills the controls, their events fire too, and without this exit
            ' they would write the values being loaded straight back into the grid and mark the
            ' drawing modified.
            Exit Sub
        End If

        ' The flag is set before the "*" test, so a "*" value still marks the form modified even
        ' though nothing is written and each sheet keeps its own value.
        bool_modification = True ' declencher la sauvegarde automatique
        If Str_valeur = "*" Then
            Exit Sub
        End If 'ne faire aucune action

        ' séparer sur \ pour avoir plusieurs colonne dans array 
        Dim Array_Str_Nom_colonne() = Str_Nom_colonne.Split("\")

        ' recuperer l'handle correspondant au folio
        For C = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            ' Unchecked items are skipped, so the same value lands on every sheet that is checked
            ' at call time; the bulk routines rely on this by checking exactly one item per write.
            If CheckedListBox_Cartouches.GetItemChecked(C) Then
                Dim Str_Folio As String = CheckedListBox_Cartouches.Items(C).ToString.Trim
                ' An item with no space, or one ending in a space, yields no handle and is skipped
                ' without writing.
                Dim index As Integer = Str_Folio.LastIndexOf(" "c)
                If index <> -1 AndAlso index < Str_Folio.Length - 1 Then
                    Dim handleStr = Str_Folio.Substring(index + 1).Trim

                    ' chercher la ligne dont l'handle correspond dans le datagrid
                    For Each row As DataGridViewRow In Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows
                        ' The handle is compared as text, so its formatting must match the list
                        ' item's trailing token exactly, including case.
                        Dim Valeur_colonne_handle As String = row.Cells("DRANERO-HANDLE").Value
                        If Valeur_colonne_handle.ToString = handleStr Then ' comparer les handle sous forme de string
                            ' quand la ligne est trouvé ecrire les valeurs dans les bonnes colonne

                            For Each Str_Nom_colonne_Actuel In Array_Str_Nom_colonne

                                ' enlever les espace inutiles
                                Str_Nom_colonne_Actuel = Str_Nom_colonne_Actuel.Trim

                                ' Column names that are not in the grid are ignored, so a
                                ' backslash list may name columns that only some drawings have.
                                If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(Str_Nom_colonne_Actuel) Then

                                    ' The cell is assigned only when its current value differs, so
                                    ' re-validating an unchanged field leaves the grid untouched.
                                    If Not (row.Cells(Str_Nom_colonne_Actuel).Value = Str_valeur) Then
                                        row.Cells(Str_Nom_colonne_Actuel).Value = Str_valeur
                                    End If

                                End If

                            Next
                            ' Only the first row with this handle is updated; the outer loop then
                            ' continues with the next checked sheet.
                            Exit For
                        End If

                    Next

                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Each Validated handler below forwards its text box to Écriture_valeurs with its matching
    ''' field constant. Validated is raised when focus leaves a control after validation. Code that
    ''' only assigns .Text does not raise it, which is why the bulk routines call Écriture_valeurs
    ''' explicitly.
    ''' </summary>
    Private Sub TextBox_Nom_societe_Validated(sender As Object, e As EventArgs) Handles TextBox_Nom_societe.Validated
        Écriture_valeurs(Str_NOM_SOCIETE, TextBox_Nom_societe.Text)
    End Sub

    Private Sub TextBox_ADRESSE_Validated(sender As Object, e As EventArgs) Handles TextBox_ADRESSE.Validated
        Écriture_valeurs(Str_ADRESSE, TextBox_ADRESSE.Text)
    End Sub

    Private Sub TextBox_CODE_POSTAL_VILLE_Validated(sender As Object, e As EventArgs) Handles TextBox_CODE_POSTAL_VILLE.Validated
        Écriture_valeurs(Str_CODE_POSTAL_VILLE, TextBox_CODE_POSTAL_VILLE.Text)
    End Sub

    Private Sub TextBox_CONTACT_Validated(sender As Object, e As EventArgs) Handles TextBox_CONTACT.Validated
        Écriture_valeurs(Str_CONTACT, TextBox_CONTACT.Text)
    End Sub

    Private Sub TextBox_MAIL_Validated(sender As Object, e As EventArgs) Handles TextBox_MAIL.Validated
        Écriture_valeurs(Str_Mail, TextBox_MAIL.Text)
    End Sub

    Private Sub TextBox_CLIENT1_Validated(sender As Object, e As EventArgs) Handles TextBox_CLIENT1.Validated
        Écriture_valeurs(Str_CLIENT1, TextBox_CLIENT1.Text)
    End Sub

    Private Sub TextBox_CLIENT2_Validated(sender As Object, e As EventArgs) Handles TextBox_CLIENT2.Validated
        Écriture_valeurs(Str_CLIENT2, TextBox_CLIENT2.Text)
    End Sub

    Private Sub TextBox_CLIENT3_Validated(sender As Object, e As EventArgs) Handles TextBox_CLIENT3.Validated
        Écriture_valeurs(Str_CLIENT3, TextBox_CLIENT3.Text)
    End Sub

    Private Sub TextBox_AFFAIRE1_Validated(sender As Object, e As EventArgs) Handles TextBox_AFFAIRE1.Validated
        Écriture_valeurs(Str_AFFAIRE1, TextBox_AFFAIRE1.Text)
    End Sub

    Private Sub TextBox_AFFAIRE2_Validated(sender As Object, e As EventArgs) Handles TextBox_AFFAIRE2.Validated
        Écriture_valeurs(Str_AFFAIRE2, TextBox_AFFAIRE2.Text)
    End Sub

    Private Sub TextBox_AFFAIRE3_Validated(sender As Object, e As EventArgs) Handles TextBox_AFFAIRE3.Validated
        Écriture_valeurs(Str_AFFAIRE3, TextBox_AFFAIRE3.Text)
    End Sub

    Private Sub TextBox_NUM_AFFAIRE_Validated(sender As Object, e As EventArgs) Handles TextBox_NUM_AFFAIRE.Validated
        Écriture_valeurs(Str_NUM_AFFAIRE, TextBox_NUM_AFFAIRE.Text)
    End Sub

    Private Sub TextBox_N_PLAN_Validated(sender As Object, e As EventArgs) Handles TextBox_N_PLAN.Validated
        Écriture_valeurs(Str_N_PLAN, TextBox_N_PLAN.Text)
    End Sub

    Private Sub TextBox_DESIGNATION_PLAN_1_Validated(sender As Object, e As EventArgs) Handles TextBox_DESIGNATION_PLAN_1.Validated
        Écriture_valeurs(Str_DESIGNATION_PLAN_1, TextBox_DESIGNATION_PLAN_1.Text)
    End Sub

    Private Sub TextBox_DESIGNATION_PLAN_2_Validated(sender As Object, e As EventArgs) Handles TextBox_DESIGNATION_PLAN_2.Validated
        Écriture_valeurs(Str_DESIGNATION_PLAN_2, TextBox_DESIGNATION_PLAN_2.Text)
    End Sub

    Private Sub TextBox_DESIGNATION_PLAN_3_Validated(sender As Object, e As EventArgs) Handles TextBox_DESIGNATION_PLAN_3.Validated
        Écriture_valeurs(Str_DESIGNATION_PLAN_3, TextBox_DESIGNATION_PLAN_3.Text)
    End Sub

    Private Sub TextBox_REPERE_FOLIO_Validated(sender As Object, e As EventArgs) Handles TextBox_REPERE_FOLIO.Validated
        Écriture_valeurs(Str_Repere_folio, TextBox_REPERE_FOLIO.Text)
    End Sub

    Private Sub TextBox_NOMBRE_FOLIO_Validated(sender As Object, e As EventArgs) Handles TextBox_NOMBRE_FOLIO.Validated
        Écriture_valeurs(Str_Nombre_folio, TextBox_NOMBRE_FOLIO.Text)
    End Sub

    Private Sub TextBox_IK1_MAX_Validated(sender As Object, e As EventArgs) Handles TextBox_IK1_MAX.Validated
        Écriture_valeurs(Str_IK1_MAX, TextBox_IK1_MAX.Text)
    End Sub

    Private Sub TextBox_IK23_MAX_Validated(sender As Object, e As EventArgs) Handles TextBox_IK23_MAX.Validated
        Écriture_valeurs(Str_IK23_MAX, TextBox_IK23_MAX.Text)
    End Sub

    Private Sub TextBox_REGIME_NEUTRE_Validated(sender As Object, e As EventArgs) Handles TextBox_REGIME_NEUTRE.Validated
        Écriture_valeurs(Str_REGIME_NEUTRE, TextBox_REGIME_NEUTRE.Text)
    End Sub

    Private Sub TextBox_Date_Validated(sender As Object, e As EventArgs) Handles TextBox_Date.Validated
        Écriture_valeurs(Str_Date, TextBox_Date.Text)
    End Sub

    Private Sub TextBox_DATE_1er_diffusion_Validated(sender As Object, e As EventArgs) Handles TextBox_DATE_1er_diffusion.Validated
        Écriture_valeurs(Str_Date_premiere_diffusion, TextBox_DATE_1er_diffusion.Text)
    End Sub

    Private Sub TextBox_FORMAT_Validated(sender As Object, e As EventArgs) Handles TextBox_FORMAT.Validated
        Écriture_valeurs(Str_format, TextBox_FORMAT.Text)
    End Sub

    Private Sub TextBox_LONGUEUR_Validated(sender As Object, e As EventArgs) Handles TextBox_LONGUEUR.Validated
        Écriture_valeurs(Str_longueur, TextBox_LONGUEUR.Text)
    End Sub

    Private Sub TextBox_LARGEUR_Validated(sender As Object, e As EventArgs) Handles TextBox_LARGEUR.Validated
        Écriture_valeurs(Str_largeur, TextBox_LARGEUR.Text)
    End Sub

    Private Sub TextBox_ECHELLE_Validated(sender As Object, e As EventArgs) Handles TextBox_ECHELLE.Validated
        Écriture_valeurs(Str_ECHELLE, TextBox_ECHELLE.Text)
    End Sub

    Private Sub TextBox_ID_AFFAIRE_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_AFFAIRE.Validated
        Écriture_valeurs(Str_ID_AFFAIRE, TextBox_ID_AFFAIRE.Text)
    End Sub

    Private Sub TextBox_ID_EMETTEUR_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_EMETTEUR.Validated
        Écriture_valeurs(Str_ID_EMETTEUR, TextBox_ID_EMETTEUR.Text)
    End Sub

    Private Sub TextBox_ID_PHASE_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_PHASE.Validated
        Écriture_valeurs(Str_ID_PHASE, TextBox_ID_PHASE.Text)
    End Sub

    Private Sub TextBox_ID_LOT_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_LOT.Validated
        Écriture_valeurs(Str_ID_LOT, TextBox_ID_LOT.Text)
    End Sub

    Private Sub TextBox_ID_BAT_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_BAT.Validated
        Écriture_valeurs(Str_ID_BAT, TextBox_ID_BAT.Text)
    End Sub

    Private Sub TextBox_ID_NIVEAU_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_NIVEAU.Validated
        Écriture_valeurs(Str_ID_NIVEAU, TextBox_ID_NIVEAU.Text)
    End Sub

    Private Sub TextBox_ID_TYPE_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_TYPE.Validated
        Écriture_valeurs(Str_ID_TYPE, TextBox_ID_TYPE.Text)
    End Sub

    Private Sub TextBox_ID_NUMERO_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_NUMERO.Validated
        Écriture_valeurs(Str_ID_NUMERO, TextBox_ID_NUMERO.Text)
    End Sub

    Private Sub TextBox_ID_INDICE_Validated(sender As Object, e As EventArgs) Handles TextBox_ID_INDICE.Validated
        Écriture_valeurs(Str_ID_INDICE, TextBox_ID_INDICE.Text)
    End Sub

#End Region

    Private Sub SplitContainer1_Panel2_Paint(sender As Object, e As PaintEventArgs) Handles SplitContainer1.Paint

    End Sub

    ''' <summary>
    ''' When something was written since the form opened, the drawing held in DWG1 is saved before
    ''' closing. If Save_DWG returns False, the close is cancelled so the edits stay on screen.
    ''' </summary>
    Private Sub Form_Dossier_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

        ' sauvegarde automatique DWG1
        If bool_modification = True Then
            ' With no drawing in DWG1 there is nothing to save, and the form closes without
            ' calling Save_DWG.
            If Not Form_Plugins_CAD_V2.DWG1 = Nothing Then
                If Not Form_Plugins_CAD_V2.Save_DWG(Form_Plugins_CAD_V2.DWG1, True) Then
                    e.Cancel = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the fields for the new selection, then, only when the viewer dialog exists, is not
    ''' disposed and is visible, zooms it to the selected item's handle.
    ''' </summary>
    Private Sub CheckedListBox_Cartouches_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CheckedListBox_Cartouches.SelectedIndexChanged

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

        ' synchroniser le visualiseur
        If My_Dialog_viewer IsNot Nothing AndAlso Not My_Dialog_viewer.IsDisposed AndAlso My_Dialog_viewer.Visible Then
            ' The handle is taken from the selected item, not from the checked ones, using the
            ' same last-space rule as Écriture_valeurs; any malformed item leaves the viewer
            ' unchanged.
            Dim selectedItem = TryCast(CheckedListBox_Cartouches.SelectedItem, String)
            If String.IsNullOrWhiteSpace(selectedItem) Then Exit Sub

            Dim lastSpaceIndex As Integer = selectedItem.LastIndexOf(" "c)
            If lastSpaceIndex < 0 OrElse lastSpaceIndex = selectedItem.Length - 1 Then Exit Sub

            Dim handleStr = selectedItem.Substring(lastSpaceIndex + 1).Trim
            If handleStr.Length = 0 Then Exit Sub

            My_Dialog_viewer.ZoomToHandle(Form_Plugins_CAD_V2.DWG1, handleStr)
        End If

    End Sub

    ''' <summary>
    ''' Maps an edit in the revision grid to a field constant by column and row. Rows 0 to 11 map to
    ''' letters A to L, and the six columns map to the IND_, DATE_, MODIF_, DESSINE_, APPROUVER_ and
    ''' VERIFIE_ families. For example, editing row 2 in the date column writes Str_DATE_C. Rows
    ''' from 12 up, and any other column, write nothing.
    ''' </summary>
    Private Sub DataGridView_Indice_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Indice.CellValueChanged

        ' As in Écriture_valeurs, edits raised while an import fills the grid are ignored.
        If bool_en_cours_import = True Then
            Exit Sub
        End If


        ' eviter erreur
        If e.RowIndex < 0 Or e.ColumnIndex < 0 Then
            Exit Sub

        End If

        ' The cell object is converted to String here; every branch below then passes this single
        ' value on.
        Dim Valeur_DataGridView_Indice As String = DataGridView_Indice.Item(e.ColumnIndex, e.RowIndex).Value

        ' pour chaque ligne executer 
        If e.ColumnIndex = Column_Indice.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_IND_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_IND_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_IND_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_IND_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_IND_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_IND_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_IND_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_IND_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_IND_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_IND_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_IND_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_IND_L, Valeur_DataGridView_Indice)
        End If

        If e.ColumnIndex = Column_Date.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_DATE_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_DATE_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_DATE_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_DATE_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_DATE_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_DATE_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_DATE_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_DATE_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_DATE_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_DATE_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_DATE_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_DATE_L, Valeur_DataGridView_Indice)
        End If

        If e.ColumnIndex = Column_Description_Indice.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_MODIF_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_MODIF_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_MODIF_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_MODIF_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_MODIF_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_MODIF_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_MODIF_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_MODIF_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_MODIF_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_MODIF_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_MODIF_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_MODIF_L, Valeur_DataGridView_Indice)
        End If

        If e.ColumnIndex = Column_Dessiné.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_DESSINE_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_DESSINE_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_DESSINE_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_DESSINE_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_DESSINE_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_DESSINE_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_DESSINE_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_DESSINE_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_DESSINE_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_DESSINE_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_DESSINE_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_DESSINE_L, Valeur_DataGridView_Indice)
        End If

        If e.ColumnIndex = Column_Approuvé.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_APPROUVER_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_APPROUVER_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_APPROUVER_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_APPROUVER_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_APPROUVER_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_APPROUVER_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_APPROUVER_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_APPROUVER_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_APPROUVER_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_APPROUVER_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_APPROUVER_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_APPROUVER_L, Valeur_DataGridView_Indice)
        End If

        If e.ColumnIndex = Column_Verifié.Index Then
            If e.RowIndex = 0 Then Écriture_valeurs(Str_VERIFIE_A, Valeur_DataGridView_Indice)
            If e.RowIndex = 1 Then Écriture_valeurs(Str_VERIFIE_B, Valeur_DataGridView_Indice)
            If e.RowIndex = 2 Then Écriture_valeurs(Str_VERIFIE_C, Valeur_DataGridView_Indice)
            If e.RowIndex = 3 Then Écriture_valeurs(Str_VERIFIE_D, Valeur_DataGridView_Indice)
            If e.RowIndex = 4 Then Écriture_valeurs(Str_VERIFIE_E, Valeur_DataGridView_Indice)
            If e.RowIndex = 5 Then Écriture_valeurs(Str_VERIFIE_F, Valeur_DataGridView_Indice)
            If e.RowIndex = 6 Then Écriture_valeurs(Str_VERIFIE_G, Valeur_DataGridView_Indice)
            If e.RowIndex = 7 Then Écriture_valeurs(Str_VERIFIE_H, Valeur_DataGridView_Indice)
            If e.RowIndex = 8 Then Écriture_valeurs(Str_VERIFIE_I, Valeur_DataGridView_Indice)
            If e.RowIndex = 9 Then Écriture_valeurs(Str_VERIFIE_J, Valeur_DataGridView_Indice)
            If e.RowIndex = 10 Then Écriture_valeurs(Str_VERIFIE_K, Valeur_DataGridView_Indice)
            If e.RowIndex = 11 Then Écriture_valeurs(Str_VERIFIE_L, Valeur_DataGridView_Indice)
        End If


    End Sub

    Private Sub DataGridView_Indice_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_Indice.CellContentClick

    End Sub

#Region "BTN MULTI EDIT"

    ''' <summary>
    ''' Copies each sheet's presentation name into DESIGNATION_PLAN_1, one sheet at a time. Checking
    ''' only item i2 makes CheckedItems(0) that item, and it makes Écriture_valeurs write to that
    ''' sheet alone. When the routine finishes, all items are checked, whatever they were before.
    ''' </summary>
    Public Sub Repérer_désignation_egal_présentation()

        Dim i As Integer = 0

        'désactiver tous les folios
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)
        Next

        ' copie les presentations dans désignation
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

            ' activer le folio rechercher
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)

            ' récupérer le nom de la presentation
            Dim presentation As String = CheckedListBox_Cartouches.CheckedItems(0).ToString

            ' Extraire la partie entre les deux tirets
            Dim index_début As Integer = presentation.IndexOf("-"c) ' trouve le premier tiret
            ' Keeps the text between the first and the last hyphen. For example, "12 - Plan RDC -
            ' 2A7" becomes "Plan RDC". With fewer than two hyphens, index_fin is not greater than
            ' index_début, so the whole name is kept.
            Dim index_fin As Integer = presentation.LastIndexOf("-"c) ' trouve le dernier tiret
            Dim resultat As String = String.Empty
            If index_début >= 0 AndAlso index_fin > index_début Then
                presentation = presentation.Substring(index_début + 1, index_fin - index_début - 1).Trim ' -1 pour eviter le tirets
            End If

            'afficher le résultat
            Me.TextBox_DESIGNATION_PLAN_1.Text = presentation
            Écriture_valeurs(Str_DESIGNATION_PLAN_1, Me.TextBox_DESIGNATION_PLAN_1.Text)

            ' décocher le folio
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

        Next

        'réactiver tous les foliers
        For C3 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            ' Re-checking every item and refreshing makes the form show the combined state of all
            ' sheets after the bulk write.
            Me.CheckedListBox_Cartouches.SetItemChecked(C3, True)
        Next

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

    ''' <summary>
    ''' Numbers the sheets in list order, starting at 1. The first item gets "1" because i is
    ''' incremented before it is used, and the last item gets the item count.
    ''' </summary>
    Public Sub Repérer_chaque_folio()

        Dim i As Integer = 0

        'désactiver tous les folios
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)
        Next


        ' Each pass checks one item, writes its number through Écriture_valeurs, and unchecks it
        ' again, so each sheet receives only its own number.
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
            i += 1
            Me.TextBox_REPERE_FOLIO.Text = i.ToString
            Écriture_valeurs(Str_Repere_folio, Me.TextBox_REPERE_FOLIO.Text)
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

        Next


        'réactiver tous les foliers
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
        Next

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

    ''' <summary>
    ''' Writes the total number of list items into NOMBRE_FOLIO on every sheet. For example, with 8
    ''' items, each sheet gets "8".
    ''' </summary>
    Public Sub Repérer_le_nombre_folio_total()


        'décocher tous les foliers
        For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next


        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
            ' The Integer count is converted implicitly to text when assigned to the box.
            Me.TextBox_NOMBRE_FOLIO.Text = Me.CheckedListBox_Cartouches.Items.Count
            Écriture_valeurs(Str_Nombre_folio, Me.TextBox_NOMBRE_FOLIO.Text)
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

        Next

        'réactiver tous les foliers
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
        Next

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

    ''' <summary>
    ''' Stamps today's date into the Date field of every sheet.
    ''' </summary>
    Public Sub Repérer_date_now()


        ' The date is computed once, before the loop, so all sheets get the same text even if
        ' midnight passes during the run; "/" in the format is replaced by the current culture's
        ' date separator.
        Dim Str_date_aujourdhui As String = Date.Now.ToString("dd/MM/yyyy")


        'décocher tous les foliers
        For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next


        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
            Me.TextBox_Date.Text = Str_date_aujourdhui
            Écriture_valeurs(Str_Date, Me.TextBox_Date.Text)
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

        Next

        'réactiver tous les foliers
        For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
        Next

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

    ''' <summary>
    ''' Writes each sheet's latest revision into ID_INDICE. The latest revision is the Indice value
    ''' of the row just above the first row whose date is empty. For example, if rows A and B carry
    ''' dates and row C has none, row B's indice is used. If the first row's date is empty, or no
    ''' row has an empty date, an empty string is written.
    ''' </summary>
    Public Sub Repérer_le_dernier_indice()

        ' Vérifie si tous les items viennent de modèles
        Dim Item_from_model As Boolean = True
        ' When every item text contains the localized "MODEL" string, one revision grid serves all
        ' sheets. An empty list also counts as all-model, because the loop never runs.
        For i = 0 To CheckedListBox_Cartouches.Items.Count - 1
            If Not CheckedListBox_Cartouches.Items(i).ToString.Contains(Lang.R("MODEL")) Then
                Item_from_model = False
                Exit For
            End If
        Next

        ' In this branch the revision grid is read once, as it is currently displayed, and the
        ' same value is written to every sheet.
        If Item_from_model Then

            ' Décocher le premier folio
            If Me.CheckedListBox_Cartouches.Items.Count > 0 Then
                CheckedListBox_Cartouches.SetItemChecked(0, False)
            End If

            Dim Str_valeur_indice_temp As String = ""
            For j = 0 To Me.DataGridView_Indice.RowCount - 1

                ' Récupère la valeur de la date
                Dim Valeur_date_temp = DataGridView_Indice.Item(Column_Date.Index, j).Value
                ' A cell holding Nothing and a cell holding only spaces both count as an empty
                ' date.
                If Valeur_date_temp Is Nothing OrElse Valeur_date_temp.ToString.Trim = "" Then

                    ' si une date vide est trouvée, sauvegarder l'indice précédent dans une variable
                    If j > 0 Then
                        Dim Valeur_Indice_Temp = Me.DataGridView_Indice.Item(Column_Indice.Index, j - 1).Value
                        If Not Valeur_Indice_Temp Is Nothing Then
                            Str_valeur_indice_temp = Valeur_Indice_Temp.ToString.Trim
                        End If
                    End If
                    Exit For ' sortir de la boucle dès qu'une date vide est trouvée

                End If

            Next

            ' décocher tous les foliers
            For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
                Me.CheckedListBox_Cartouches.SetItemChecked(i, False)
            Next

            ' écrire l'indice
            For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

                ' Each item is checked alone so that the write reaches only that sheet; the value
                ' itself is the same for all of them.
                Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
                Me.TextBox_ID_INDICE.Text = Str_valeur_indice_temp
                Écriture_valeurs(Str_ID_INDICE, Me.TextBox_ID_INDICE.Text)
                Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

            Next


        Else

            ' décocher tous les foliers
            For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
                Me.CheckedListBox_Cartouches.SetItemChecked(i, False)
            Next

            ' écrire l'indice
            For i2 = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

                Me.CheckedListBox_Cartouches.SetItemChecked(i2, True)
                ' This refresh must run after the item is checked and before the scan, otherwise
                ' the grid would still hold the previous sheet's revisions.
                Reset_valeurs()
                Activer_TextBox_Selon_Colonne()
                lecteur_des_données()

                Dim Str_valeur_indice_temp As String = ""
                For j = 0 To Me.DataGridView_Indice.RowCount - 1

                    ' Récupère la valeur de la date
                    Dim Valeur_date_temp = DataGridView_Indice.Item(Column_Date.Index, j).Value
                    If Valeur_date_temp Is Nothing OrElse Valeur_date_temp.ToString.Trim = "" Then

                        ' si une date vide est trouvée, sauvegarder l'indice précédent dans une variable
                        If j > 0 Then
                            Dim Valeur_Indice_Temp = Me.DataGridView_Indice.Item(Column_Indice.Index, j - 1).Value
                            If Not Valeur_Indice_Temp Is Nothing Then
                                Str_valeur_indice_temp = Valeur_Indice_Temp.ToString.Trim
                            End If
                        End If
                        Exit For ' sortir de la boucle dès qu'une date vide est trouvée

                    End If

                Next
                ' The value is written while only this item is checked, then the item is unchecked
                ' before the next sheet is loaded.
                Me.TextBox_ID_INDICE.Text = Str_valeur_indice_temp
                Écriture_valeurs(Str_ID_INDICE, Me.TextBox_ID_INDICE.Text)
                Me.CheckedListBox_Cartouches.SetItemChecked(i2, False)

            Next

        End If

        ' RÉactiver tous les foliers
        For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
            ' Like the other bulk routines, this one ends with every item checked, whatever the
            ' selection was before.
            Me.CheckedListBox_Cartouches.SetItemChecked(i, True)
        Next

        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub

    ''' <summary>
    ''' Rebuilds the summary grid from the "DRANERO_SOMMAIRE" attributes in model space, then writes
    ''' each sheet's name and index into it. Any earlier content of that grid is cleared first.
    ''' </summary>
    Public Sub Repèrer_Sommaire()

        ' 1. instance de la classe Teigha
        Using Cls_DRANERO_Teigha_Principal As New Class_DRANERO_Teigha

            ' 1.1 Créer l'instance de la classe outil helper
            Using Cls_Outils As New Class_Outils

                '' Vider les datagrid
                Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Clear()
                ' Columns are cleared as well as rows, so the column set afterwards is exactly
                ' what the import creates from the filtered model-space attributes.
                Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Rows.Clear()

                ' remplir avec les bonnes données
                Using Cls_DRANERO_Teigha As New Class_DRANERO_Teigha
                    Cls_DRANERO_Teigha.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, Form_Plugins_CAD_V2.DWG1, "DRANERO_SOMMAIRE", "DWG 1", False)
                End Using

                ' 2. Initialiser les compteurs de colonnes et lignes
                Dim compteurColonne As Integer = 0
                ' Sheets are laid out 60 per grid row: compteurColonne picks the three-digit
                ' suffix and compteurLigne picks the row.
                Dim compteurLigne As Integer = 0

                ' 3. désactiver tous les foliers
                For i = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
                    Me.CheckedListBox_Cartouches.SetItemChecked(i, False)
                Next

                ' 4. boucle pour chaque folio
                For ligne = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1

                    ' activer le folio correspondant
                    Me.CheckedListBox_Cartouches.SetItemChecked(ligne, True)

                    ' réinitialiser les textbox
                    Reset_valeurs()
                    ' Loading the sheet alone fills the folio name, indice and repère boxes that
                    ' are copied into the summary below.
                    Activer_TextBox_Selon_Colonne()
                    lecteur_des_données()

                    ' 3. remplir les colonnes si présentes

                    ' 3.1 colonne FOLIO_XXX
                    Dim nom_colonne_temp = "FOLIO_" & compteurColonne.ToString("D3")
                    ' Missing columns are skipped, so a summary block with fewer slots simply
                    ' drops the extra sheets. The suffix is zero-padded by "D3", so counter 7
                    ' gives "FOLIO_007".
                    If Cls_Outils.Verifier_si_colonne_present_dans_le_datagridview(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, nom_colonne_temp) Then
                        ' A missing row is also skipped rather than added; sheets beyond the rows
                        ' the import created are not recorded.
                        If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.RowCount > compteurLigne Then
                            ' This writes into the summary grid directly, not through
                            ' Écriture_valeurs, so bool_modification is not set by this step.
                            Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Item(nom_colonne_temp, compteurLigne).Value = Me.TextBox_Nom_du_folio.Text
                        End If
                    End If

                    ' 3.2 colonne INDICE_XXX
                    nom_colonne_temp = "INDICE_" & compteurColonne.ToString("D3")
                    If Cls_Outils.Verifier_si_colonne_present_dans_le_datagridview(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, nom_colonne_temp) Then
                        If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.RowCount > compteurLigne Then
                            Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Item(nom_colonne_temp, compteurLigne).Value = Me.TextBox_ID_INDICE.Text
                        End If
                    End If

                    ' 3.3 colonne REPERE_XXX
                    nom_colonne_temp = "REPERE_" & compteurColonne.ToString("D3")
                    If Cls_Outils.Verifier_si_colonne_present_dans_le_datagridview(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, nom_colonne_temp) Then
                        If Form_Plugins_CAD_V2.DataGridView_DWG_BD2.RowCount > compteurLigne Then
                            Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Item(nom_colonne_temp, compteurLigne).Value = Me.TextBox_REPERE_FOLIO.Text
                        End If
                    End If

                    ' 4. Incrémenter le compteur de colonnes
                    compteurColonne += 1

                    ' 5. Incrémenter le compteur de lignes
                    If compteurColonne >= 60 Then
                        ' After 60 sheets the suffix restarts at 000 on the next row. For example,
                        ' the 61st sheet (index 60) goes to FOLIO_000 in row 1, and the 5th sheet
                        ' goes to FOLIO_004 in row 0.
                        compteurLigne += 1
                        compteurColonne = 0
                    End If

                    ' désactiver folio pour passer au suivant
                    Me.CheckedListBox_Cartouches.SetItemChecked(ligne, False)

                Next ' next ligne

                'réactiver tous les foliers
                For ligne = 0 To Me.CheckedListBox_Cartouches.Items.Count - 1
                    ' All items are checked again and the form refreshed, so the fields reflect
                    ' every sheet rather than the last one processed.
                    Me.CheckedListBox_Cartouches.SetItemChecked(ligne, True)
                Next

                Reset_valeurs()
                Activer_TextBox_Selon_Colonne()
                lecteur_des_données()

            End Using
        End Using

    End Sub

#End Region

End Class
