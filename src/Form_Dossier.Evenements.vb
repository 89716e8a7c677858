' Event handlers for the dossier form. They drive the title-block checklist and its
' single-selection mode, import field values from another DWG file, handle clipboard and delete
' keys on the index grid, track the presentation percentage, and show a viewer window. On import,
' the chosen DWG is read into a Teigha database, and its model-space and paper-space attributes
' fill DataGridView_DWG_BD2. Each enabled text box is then passed to
' Lecture_des_valeurs_pour_importation, and every field is written back through Écriture_valeurs.
' The copy, cut and paste shortcuts share nbre_de_copie_Indice and liste_copier_Indice. The viewer
' is kept in My_Dialog_viewer so later clicks reuse it.
Imports System
Imports System.IO
Imports System.Windows.Forms
Imports Newtonsoft
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Teigha.Runtime
Imports Teigha.DatabaseServices
Imports Microsoft.Office.Interop
Imports Teigha.Geometry
Imports System.Linq


Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Field holder with no behaviour of its own. It groups an item's Index with an XMin value, the
    ''' Xc and Yc values, and integer RowBand and ColBand numbers.
    ''' </summary>
    Private Class InfoTri
        Public Index As Integer
        Public XMin As Double
        Public Xc As Double
        Public Yc As Double
        Public RowBand As Integer
        Public ColBand As Integer
    End Class





    ''' <summary>
    ''' Validated fires only after focus leaves the box and validation has passed, so only a
    ''' committed folio value reaches Écriture_valeurs.
    ''' </summary>
    Private Sub TextBox_FOLIO_SUIVANT_Validated(sender As Object, e As EventArgs) Handles TextBox_FOLIO_SUIVANT.Validated
        Écriture_valeurs(Str_Folio_suivant_nombre, TextBox_FOLIO_SUIVANT.Text)
    End Sub

    Private Sub TextBox_ID_INDICE_TextChanged(sender As Object, e As EventArgs) Handles TextBox_ID_INDICE.TextChanged

    End Sub

    ''' <summary>
    ''' Every title block is unchecked first, then values are reset, text boxes are enabled per
    ''' column and the data is read again. This way those three calls start from an empty selection.
    ''' </summary>
    Private Sub SélectionneUniqueToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SélectionneUniqueToolStripMenuItem.Click

        For i As Integer = 0 To CheckedListBox_Cartouches.Items.Count - 1
            ' Each uncheck raises ItemCheck with NewValue Unchecked, so the single-selection loop
            ' in CheckedListBox_Cartouches_ItemCheck does not run here.
            CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next


        Reset_valeurs()
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()


    End Sub

    ''' <summary>
    ''' ItemCheck fires before the new state is applied. When single mode is on and an item is being
    ''' checked, every other item is unchecked. For example, with items 0 to 3 and item 1 checked,
    ''' checking item 3 unchecks items 0, 1 and 2, and item 3 turns on after the handler returns.
    ''' </summary>
    Private Sub CheckedListBox_Cartouches_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles CheckedListBox_Cartouches.ItemCheck
        If SélectionneUniqueToolStripMenuItem.Checked Then
            If e.NewValue = System.Windows.Forms.CheckState.Checked Then
                For i As Integer = 0 To CheckedListBox_Cartouches.Items.Count - 1
                    If i <> e.Index Then
                        ' These nested ItemCheck events carry NewValue Unchecked, so they do not
                        ' trigger the loop again and there is no recursion.
                        CheckedListBox_Cartouches.SetItemChecked(i, False)
                    End If
                Next
            End If
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click


        ' The dialog is disposed when the Using block ends.
        Using dlg3 = New Dialog_Changer_Indice

        If dlg3.ShowDialog() = DialogResult.OK Then


            Dim myChanger_Indice = New Plugins_CAD_V2.Class_Plugins_Dossier.FORM_CHANGER_INDICE

            ' The call sits inside the Using block, so FORM_CHANGER_INDICE receives a dialog that
            ' is not yet disposed and can still read its inputs.
            myChanger_Indice.Mise_a_jour_indice_traitement(Me, dlg3)

        End If
        End Using

    End Sub


    ''' <summary>
    ''' Imports title-block data from a DWG the user picks. All title blocks are checked, the import
    ''' grid is emptied, the file is read and its attributes are loaded into the grid. The form
    ''' fields are then refreshed from it and saved. If the dialog is cancelled or the file is
    ''' missing, nothing further happens, but the checks and the cleared grid remain.
    ''' </summary>
    Private Sub Importer_les_donnes_dun_autres_dwg()


        ' Single mode must be off first. Otherwise the ItemCheck handler would uncheck the other
        ' items as each one is checked in the loop below, leaving only the last item checked.
        SélectionneUniqueToolStripMenuItem.Checked = False

        For i As Integer = 0 To CheckedListBox_Cartouches.Items.Count - 1
            CheckedListBox_Cartouches.SetItemChecked(i, True)
        Next

        ' Columns and rows are both cleared, so the import fills a grid whose structure is rebuilt
        ' from the new file alone.
        Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Clear()
        Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Rows.Clear()

        Dim openFD = New OpenFileDialog()
        openFD.Filter = "DWG(*.dwg)|*.dwg"

        ' The dialog opens in the folder of the drawing currently loaded in DWG1.
        openFD.InitialDirectory = Path.GetDirectoryName(Form_Plugins_CAD_V2.DWG1.Filename)

        If openFD.ShowDialog = DialogResult.OK Then


            If File.Exists(openFD.FileName) Then

                ' An empty database is created without a default drawing, to receive the file. The
                ' Using block disposes it after the fields are written.
                Using My_Database = New Teigha.DatabaseServices.Database(False, False)

                    ' The file is opened for reading while other processes may share it, with no
                    ' password and no code-page conversion.
                    My_Database.ReadDwgFile(openFD.FileName, FileOpenMode.OpenForReadAndAllShare, False, "", False)

                    Using myDRANERO As New Class_DRANERO_Teigha
                        ' Model-space and then paper-space attributes go into the same grid,
                        ' filtered by the same block list and labelled "DWG 1". The final False
                        ' applies only to the model-space call.
                        myDRANERO.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, My_Database, Str_Liste_Bloc_DWG_PDG_et_Folio, "DWG 1", False)
                        myDRANERO.Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER_AVEC_FILTRE(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, My_Database, Str_Liste_Bloc_DWG_PDG_et_Folio, "DWG 1")

                    End Using

                    ' Only enabled fields are passed to the import reader, and disabled ones are
                    ' skipped. After these checks, every field, enabled or not, is written back
                    ' through Écriture_valeurs while the source database is still open.
                    If TextBox_Nom_societe.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_NOM_SOCIETE, TextBox_Nom_societe.Text)
                    End If

                    If TextBox_ADRESSE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ADRESSE, TextBox_ADRESSE.Text)
                    End If

                    If TextBox_CODE_POSTAL_VILLE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_CODE_POSTAL_VILLE, TextBox_CODE_POSTAL_VILLE.Text)
                    End If

                    If TextBox_CONTACT.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_CONTACT, TextBox_CONTACT.Text)
                    End If

                    If TextBox_MAIL.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Mail, TextBox_MAIL.Text)
                    End If

                    If TextBox_CLIENT1.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_CLIENT1, TextBox_CLIENT1.Text)
                    End If

                    If TextBox_CLIENT2.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_CLIENT2, TextBox_CLIENT2.Text)
                    End If

                    If TextBox_CLIENT3.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_CLIENT3, TextBox_CLIENT3.Text)
                    End If

                    If TextBox_AFFAIRE1.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_AFFAIRE1, TextBox_AFFAIRE1.Text)
                    End If

                    If TextBox_AFFAIRE2.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_AFFAIRE2, TextBox_AFFAIRE2.Text)
                    End If

                    If TextBox_AFFAIRE3.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_AFFAIRE3, TextBox_AFFAIRE3.Text)
                    End If

                    If TextBox_NUM_AFFAIRE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_NUM_AFFAIRE, TextBox_NUM_AFFAIRE.Text)
                    End If

                    If TextBox_N_PLAN.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_N_PLAN, TextBox_N_PLAN.Text)
                    End If

                    If TextBox_DESIGNATION_PLAN_1.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_DESIGNATION_PLAN_1, TextBox_DESIGNATION_PLAN_1.Text)
                    End If

                    If TextBox_DESIGNATION_PLAN_2.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_DESIGNATION_PLAN_2, TextBox_DESIGNATION_PLAN_2.Text)
                    End If

                    If TextBox_DESIGNATION_PLAN_3.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_DESIGNATION_PLAN_3, TextBox_DESIGNATION_PLAN_3.Text)
                    End If

                    If TextBox_REPERE_FOLIO.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Repere_folio, TextBox_REPERE_FOLIO.Text)
                    End If

                    If TextBox_NOMBRE_FOLIO.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Nombre_folio, TextBox_NOMBRE_FOLIO.Text)
                    End If

                    If TextBox_FOLIO_SUIVANT.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Folio_suivant_nombre, TextBox_FOLIO_SUIVANT.Text)
                    End If

                    If TextBox_IK1_MAX.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_IK1_MAX, TextBox_IK1_MAX.Text)
                    End If

                    If TextBox_IK23_MAX.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_IK23_MAX, TextBox_IK23_MAX.Text)
                    End If

                    If TextBox_REGIME_NEUTRE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_REGIME_NEUTRE, TextBox_REGIME_NEUTRE.Text)
                    End If

                    If TextBox_Date.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Date, TextBox_Date.Text)
                    End If

                    If TextBox_DATE_1er_diffusion.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_Date_premiere_diffusion, TextBox_DATE_1er_diffusion.Text)
                    End If

                    If TextBox_FORMAT.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_format, TextBox_FORMAT.Text)
                    End If

                    If TextBox_LONGUEUR.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_longueur, TextBox_LONGUEUR.Text)
                    End If

                    If TextBox_LARGEUR.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_largeur, TextBox_LARGEUR.Text)
                    End If

                    If TextBox_ECHELLE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ECHELLE, TextBox_ECHELLE.Text)
                    End If

                    If TextBox_ID_AFFAIRE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_AFFAIRE, TextBox_ID_AFFAIRE.Text)
                    End If

                    If TextBox_ID_EMETTEUR.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_EMETTEUR, TextBox_ID_EMETTEUR.Text)
                    End If

                    If TextBox_ID_PHASE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_PHASE, TextBox_ID_PHASE.Text)
                    End If

                    If TextBox_ID_LOT.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_LOT, TextBox_ID_LOT.Text)
                    End If

                    If TextBox_ID_BAT.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_BAT, TextBox_ID_BAT.Text)
                    End If

                    If TextBox_ID_NIVEAU.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_NIVEAU, TextBox_ID_NIVEAU.Text)
                    End If

                    If TextBox_ID_TYPE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_TYPE, TextBox_ID_TYPE.Text)
                    End If

                    If TextBox_ID_NUMERO.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_NUMERO, TextBox_ID_NUMERO.Text)
                    End If

                    If TextBox_ID_INDICE.Enabled Then
                        Lecture_des_valeurs_pour_importation(Str_ID_INDICE, TextBox_ID_INDICE.Text)
                    End If

                    Écriture_valeurs(Str_NOM_SOCIETE, TextBox_Nom_societe.Text)

                    Écriture_valeurs(Str_NOM_SOCIETE, TextBox_Nom_societe.Text)
                    Écriture_valeurs(Str_ADRESSE, TextBox_ADRESSE.Text)
                    Écriture_valeurs(Str_CODE_POSTAL_VILLE, TextBox_CODE_POSTAL_VILLE.Text)
                    Écriture_valeurs(Str_CONTACT, TextBox_CONTACT.Text)
                    Écriture_valeurs(Str_Mail, TextBox_MAIL.Text)
                    Écriture_valeurs(Str_CLIENT1, TextBox_CLIENT1.Text)

                    Écriture_valeurs(Str_CLIENT2, TextBox_CLIENT2.Text)
                    Écriture_valeurs(Str_CLIENT3, TextBox_CLIENT3.Text)
                    Écriture_valeurs(Str_AFFAIRE1, TextBox_AFFAIRE1.Text)
                    Écriture_valeurs(Str_AFFAIRE2, TextBox_AFFAIRE2.Text)
                    Écriture_valeurs(Str_AFFAIRE3, TextBox_AFFAIRE3.Text)
                    Écriture_valeurs(Str_NUM_AFFAIRE, TextBox_NUM_AFFAIRE.Text)

                    Écriture_valeurs(Str_N_PLAN, TextBox_N_PLAN.Text)
                    Écriture_valeurs(Str_DESIGNATION_PLAN_1, TextBox_DESIGNATION_PLAN_1.Text)
                    Écriture_valeurs(Str_DESIGNATION_PLAN_2, TextBox_DESIGNATION_PLAN_2.Text)
                    Écriture_valeurs(Str_DESIGNATION_PLAN_3, TextBox_DESIGNATION_PLAN_3.Text)

                    Écriture_valeurs(Str_Repere_folio, TextBox_REPERE_FOLIO.Text)
                    Écriture_valeurs(Str_Nombre_folio, TextBox_NOMBRE_FOLIO.Text)
                    Écriture_valeurs(Str_Folio_suivant_nombre, TextBox_FOLIO_SUIVANT.Text)

                    Écriture_valeurs(Str_IK1_MAX, TextBox_IK1_MAX.Text)
                    Écriture_valeurs(Str_IK23_MAX, TextBox_IK23_MAX.Text)
                    Écriture_valeurs(Str_REGIME_NEUTRE, TextBox_REGIME_NEUTRE.Text)

                    Écriture_valeurs(Str_Date, TextBox_Date.Text)
                    Écriture_valeurs(Str_Date_premiere_diffusion, TextBox_DATE_1er_diffusion.Text)

                    Écriture_valeurs(Str_format, TextBox_FORMAT.Text)
                    Écriture_valeurs(Str_longueur, TextBox_LONGUEUR.Text)
                    Écriture_valeurs(Str_largeur, TextBox_LARGEUR.Text)
                    Écriture_valeurs(Str_ECHELLE, TextBox_ECHELLE.Text)

                    Écriture_valeurs(Str_ID_AFFAIRE, TextBox_ID_AFFAIRE.Text)

                    Écriture_valeurs(Str_ID_EMETTEUR, TextBox_ID_EMETTEUR.Text)
                    Écriture_valeurs(Str_ID_PHASE, TextBox_ID_PHASE.Text)
                    Écriture_valeurs(Str_ID_LOT, TextBox_ID_LOT.Text)
                    Écriture_valeurs(Str_ID_BAT, TextBox_ID_BAT.Text)
                    Écriture_valeurs(Str_ID_NIVEAU, TextBox_ID_NIVEAU.Text)
                    Écriture_valeurs(Str_ID_TYPE, TextBox_ID_TYPE.Text)
                    Écriture_valeurs(Str_ID_NUMERO, TextBox_ID_NUMERO.Text)
                    Écriture_valeurs(Str_ID_INDICE, TextBox_ID_INDICE.Text)

                End Using

            Else

            End If

        End If


    End Sub

    Private Sub ToolStripLabel5_Click(sender As Object, e As EventArgs) Handles ToolStripLabel5.Click
        ' A click on this toolbar label starts the DWG import.
        Importer_les_donnes_dun_autres_dwg()
    End Sub

    ''' <summary>
    ''' Delete or Backspace resets the counter to its Minimum instead of editing the digits.
    ''' </summary>
    Private Sub NumericUpDown_Option_pourcentage_KeyDown(sender As Object, e As KeyEventArgs) Handles NumericUpDown_Option_pourcentage.KeyDown
        Dim nudCompteur As NumericUpDown = CType(sender, NumericUpDown)

        ' Si on appuie sur Suppr ou Back
        If e.KeyCode = Keys.Delete OrElse e.KeyCode = Keys.Back Then
            nudCompteur.Value = nudCompteur.Minimum
            ' The key press is suppressed so the control does not also delete text and leave an
            ' empty or partial value.
            e.SuppressKeyPress = True
        End If
    End Sub

    Private Sub NumericUpDown_Option_pourcentage_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown_Option_pourcentage.ValueChanged
        ' Convert.ToInt32 on a Decimal rounds to the nearest even integer, so 2.5 gives 2 and 3.5
        ' gives 4.
        Int_pourcentage_presentation = Convert.ToInt32(NumericUpDown_Option_pourcentage.Value)

    End Sub

    Private Sub TextBox_FOLIO_SUIVANT_TextChanged(sender As Object, e As EventArgs) Handles TextBox_FOLIO_SUIVANT.TextChanged
    End Sub

    Private Sub TextBox_NOMBRE_FOLIO_TextChanged(sender As Object, e As EventArgs) Handles TextBox_NOMBRE_FOLIO.TextChanged
    End Sub

    Private Sub DataGridView_Indice_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_Indice.KeyDown
        ' From here on, any runtime error in this handler is skipped and execution resumes at the
        ' next statement.
        On Error Resume Next
        ' If the current cell is being edited, its displayed value is refreshed from the
        ' underlying cell value before any shortcut runs.
        DataGridView_Indice.RefreshEdit()

        If e.Control AndAlso e.KeyCode = Keys.C Then


            Dim myoutils = New Class_Outils

            ' Copy stores the selection in nbre_de_copie_Indice and liste_copier_Indice. Paste
            ' reads the same two fields back, so copy or cut must run before paste has anything to
            ' insert.
            myoutils.Copier_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice)


            ' Marking the key as handled and suppressed stops the grid's built-in clipboard and
            ' key processing from running as well.
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.V Then

            Dim myoutils = New Class_Outils

            ' Paste uses the shared copy buffers and passes Nothing as the last argument.
            myoutils.Coller_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice, Nothing)


            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.X Then

            ' Cut is a copy into the shared buffers followed by clearing the selected cell values.
            ' Rows are not removed.
            Dim myoutils = New Class_Outils
            myoutils.Copier_Datagridview(DataGridView_Indice, nbre_de_copie_Indice, liste_copier_Indice)
            myoutils.Suppresion_valeur_cellule_Datagridview(DataGridView_Indice)

            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.A Then
            ' CTRL+A : Tout sélectionner
            DataGridView_Indice.SelectAll()
            ' The grid's own selection covers every cell or row, depending on its SelectionMode.
            e.Handled = True
            e.SuppressKeyPress = True

        ElseIf e.KeyCode = Keys.Delete Then

            ' In full-row or row-header selection mode with whole rows selected, Delete removes
            ' those rows. Otherwise it only clears the values of the selected cells and the rows stay.
            If (DataGridView_Indice.SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse
                    DataGridView_Indice.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect) AndAlso
                    DataGridView_Indice.SelectedRows.Count > 0 Then
                ' Supprimer les lignes entières sélectionnées
                For i As Integer = DataGridView_Indice.SelectedRows.Count - 1 To 0 Step -1
                    ' Rows are taken from the end of SelectedRows, because each removal shrinks
                    ' that collection. Counting down keeps the remaining indices valid.
                    Dim row As DataGridViewRow = DataGridView_Indice.SelectedRows(i)
                    ' The new-row placeholder cannot be removed from a DataGridView, so it is
                    ' skipped even when it is selected.
                    If Not row.IsNewRow Then
                        DataGridView_Indice.Rows.Remove(row)
                    End If
                Next
            Else
                ' Effacer seulement le contenu des cellules sélectionnées
                Dim myoutils = New Class_Outils
                ' This branch is used in cell selection modes, or when no whole row is selected.
                myoutils.Suppresion_valeur_cellule_Datagridview(DataGridView_Indice)

            End If

            ' Both branches consume the Delete key, so the grid's default delete behaviour does
            ' not also run.
            e.Handled = True
            e.SuppressKeyPress = True
        Else

        End If

    End Sub

    Private Sub TextBox_CODE_POSTAL_VILLE_TextChanged(sender As Object, e As EventArgs) Handles TextBox_CODE_POSTAL_VILLE.TextChanged

    End Sub

    Private Sub ToolStripTextBox_rechercher_Paramétre_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox_rechercher_Paramétre.Click

    End Sub

    Private Sub ToolStripButton_DESIGNATION_presentation_Click(sender As Object, e As EventArgs) Handles ToolStripButton_DESIGNATION_presentation.Click

        ' The confirmation text goes through Lang.R before display. Only OK runs the update, and
        ' Cancel leaves every designation unchanged.
        If MsgBox(Lang.R("Confirmer la mise à jour de toutes les désignations des cartouches selon le nom de la présentation ?"), MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then

            Repérer_désignation_egal_présentation()

        End If


    End Sub

    Private Sub CheckBox_last_indice_folio_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox_last_indice_folio.CheckedChanged
    End Sub

    ''' <summary>
    ''' There is no Handles clause on this declaration, so it runs only if it is attached elsewhere.
    ''' </summary>
    Private Sub Form_Dossier_Closed(sender As Object, e As EventArgs)

    End Sub

    Private Sub Form_Dossier_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        ' On s'assure que les contrôles liés aux propriétés
        ' ont le temps de copier leurs valeurs dans les propriétés.
        ' Remarque : le code suivant n'inverse pas la vérification des données,
        ' il garantit que les propriétés sont prêtes avant d'accepter le résultat.
        Me.Validate()

    End Sub

    Private Sub PictureBox_button_afficher_DWG_Click(sender As Object, e As EventArgs) Handles PictureBox_button_afficher_DWG.Click

        ' One viewer instance is reused. A new one is created only when none exists yet or the
        ' previous one has been disposed, for example after it was closed.
        If My_Dialog_viewer Is Nothing OrElse My_Dialog_viewer.IsDisposed Then
            ' Si le formulaire n'existe pas encore, on le crée et on l'affiche
            My_Dialog_viewer = New Form_Viewer()

            ' Showing with Me as owner keeps the viewer above this form, and it is minimized and
            ' closed together with it.
            My_Dialog_viewer.Show(Me)

        ElseIf Not My_Dialog_viewer.Visible Then
            ' Le formulaire existe mais est caché
            My_Dialog_viewer.Show(Me)

        End If

        ' Mettre le formulaire devant tous les autres
        My_Dialog_viewer.Activate() ' donne le focus

        ' Activate brings the viewer to the front in every case, including when it was already
        ' visible. The panel inside it then receives focus.
        My_Dialog_viewer.FocusPanel()

    End Sub

End Class
