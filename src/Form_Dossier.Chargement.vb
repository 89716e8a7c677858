' Loads the title-block data of the open drawing into this form and keeps the form's fields in
' step with it. Load_info loads parameters and imports model-space and paper-space block
' attributes, plus bounding-box data, into the shared grid DataGridView_DWG_BD1 on
' Form_Plugins_CAD_V2. It then lists one entry per grid row in CheckedListBox_Cartouches and
' checks them all. Reset_valeurs clears the fields, Activer_TextBox_Selon_Colonne enables or locks
' them according to which attribute columns exist, and Mise_en_couleur_et_texte colours the locked
' cells. The flag bool_en_cours_import is held True around these steps, and each caller must set
' it True again after Reset_valeurs.
Imports Teigha.DatabaseServices

Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

#Region "load_info"

    ''' <summary>
    ''' Reset les variables Indice, Date, Designation, Modif, Verif, Approuver
    ''' </summary>
    Public Sub Reset_valeurs()
        ' The flag is raised while cells and text boxes are cleared and lowered at the end of this
        ' method, so a caller that needs it True afterwards has to set it again, as Load_info and
        ' the check-all button do.
        bool_en_cours_import = True

        ' Every cell of DataGridView_Indice is made writable, white and empty, so
        ' Activer_TextBox_Selon_Colonne starts from a neutral grid and only locks what it decides
        ' to lock; with zero rows the loops do nothing.
        For i = 0 To DataGridView_Indice.RowCount - 1

            For j = 0 To DataGridView_Indice.ColumnCount - 1


                DataGridView_Indice.Item(j, i).ReadOnly = False

                DataGridView_Indice.Item(j, i).Style.BackColor = Color.White

                DataGridView_Indice.Item(j, i).Value = Nothing

            Next
        Next

        ' Only the Text of each box is cleared here; its Enabled state is left as it was and is
        ' set afterwards by Activer_TextBox_Selon_Colonne.
        TextBox_Nom_societe.Text = Nothing
        TextBox_ADRESSE.Text = Nothing
        TextBox_CODE_POSTAL_VILLE.Text = Nothing
        TextBox_CONTACT.Text = Nothing
        TextBox_MAIL.Text = Nothing

        TextBox_CLIENT1.Text = Nothing
        TextBox_CLIENT2.Text = Nothing
        TextBox_CLIENT3.Text = Nothing
        TextBox_AFFAIRE1.Text = Nothing
        TextBox_AFFAIRE2.Text = Nothing
        TextBox_AFFAIRE3.Text = Nothing
        TextBox_NUM_AFFAIRE.Text = Nothing
        TextBox_N_PLAN.Text = Nothing
        TextBox_DESIGNATION_PLAN_1.Text = Nothing
        TextBox_DESIGNATION_PLAN_2.Text = Nothing
        TextBox_DESIGNATION_PLAN_3.Text = Nothing

        TextBox_Nom_du_folio.Text = Nothing
        TextBox_REPERE_FOLIO.Text = Nothing
        TextBox_NOMBRE_FOLIO.Text = Nothing
        TextBox_FOLIO_SUIVANT.Text = Nothing
        TextBox_IK1_MAX.Text = Nothing
        TextBox_IK23_MAX.Text = Nothing
        TextBox_REGIME_NEUTRE.Text = Nothing

        TextBox_Date.Text = Nothing
        TextBox_DATE_1er_diffusion.Text = Nothing
        TextBox_FORMAT.Text = Nothing
        TextBox_LONGUEUR.Text = Nothing
        TextBox_LARGEUR.Text = Nothing
        TextBox_ECHELLE.Text = Nothing

        TextBox_ID_AFFAIRE.Text = Nothing
        TextBox_ID_EMETTEUR.Text = Nothing
        TextBox_ID_PHASE.Text = Nothing
        TextBox_ID_LOT.Text = Nothing
        TextBox_ID_BAT.Text = Nothing
        TextBox_ID_NIVEAU.Text = Nothing
        TextBox_ID_TYPE.Text = Nothing
        TextBox_ID_NUMERO.Text = Nothing
        TextBox_ID_INDICE.Text = Nothing


        ' Because the flag is lowered here, any step run after this method that depends on it
        ' being True needs it set again first.
        bool_en_cours_import = False
    End Sub

    ''' <summary>
    ''' Ajouter couleur aux TextBox + Activation selon la présence de colonne dans le DWG
    ''' </summary>
    Public Sub Activer_TextBox_Selon_Colonne()

        ' Each text box is enabled when Vérifier_presence_colonne returns True for the attribute
        ' name held in the matching Str_ variable, and disabled otherwise, so the user can edit
        ' only fields the imported blocks provide.
        TextBox_Nom_societe.Enabled = Vérifier_presence_colonne(Str_NOM_SOCIETE)
        TextBox_ADRESSE.Enabled = Vérifier_presence_colonne(Str_ADRESSE)
        TextBox_CODE_POSTAL_VILLE.Enabled = Vérifier_presence_colonne(Str_CODE_POSTAL_VILLE)
        TextBox_CONTACT.Enabled = Vérifier_presence_colonne(Str_CONTACT)
        TextBox_MAIL.Enabled = Vérifier_presence_colonne(Str_Mail)

        TextBox_CLIENT1.Enabled = Vérifier_presence_colonne(Str_CLIENT1)
        TextBox_CLIENT2.Enabled = Vérifier_presence_colonne(Str_CLIENT2)
        TextBox_CLIENT3.Enabled = Vérifier_presence_colonne(Str_CLIENT3)
        TextBox_AFFAIRE1.Enabled = Vérifier_presence_colonne(Str_AFFAIRE1)
        TextBox_AFFAIRE2.Enabled = Vérifier_presence_colonne(Str_AFFAIRE2)
        TextBox_AFFAIRE3.Enabled = Vérifier_presence_colonne(Str_AFFAIRE3)

        TextBox_NUM_AFFAIRE.Enabled = Vérifier_presence_colonne(Str_NUM_AFFAIRE)
        TextBox_N_PLAN.Enabled = Vérifier_presence_colonne(Str_N_PLAN)

        TextBox_DESIGNATION_PLAN_1.Enabled = Vérifier_presence_colonne(Str_DESIGNATION_PLAN_1)
        TextBox_DESIGNATION_PLAN_2.Enabled = Vérifier_presence_colonne(Str_DESIGNATION_PLAN_2)
        TextBox_DESIGNATION_PLAN_3.Enabled = Vérifier_presence_colonne(Str_DESIGNATION_PLAN_3)

        TextBox_Nom_du_folio.Enabled = Vérifier_presence_colonne(Str_Nom_du_folio)
        TextBox_REPERE_FOLIO.Enabled = Vérifier_presence_colonne(Str_Repere_folio)
        TextBox_NOMBRE_FOLIO.Enabled = Vérifier_presence_colonne(Str_Nombre_folio)
        TextBox_FOLIO_SUIVANT.Enabled = Vérifier_presence_colonne(Str_Folio_suivant_nombre)
        TextBox_IK1_MAX.Enabled = Vérifier_presence_colonne(Str_IK1_MAX)
        TextBox_IK23_MAX.Enabled = Vérifier_presence_colonne(Str_IK23_MAX)
        TextBox_REGIME_NEUTRE.Enabled = Vérifier_presence_colonne(Str_REGIME_NEUTRE)


        TextBox_Date.Enabled = Vérifier_presence_colonne(Str_Date)
        TextBox_DATE_1er_diffusion.Enabled = Vérifier_presence_colonne(Str_Date_premiere_diffusion)
        TextBox_FORMAT.Enabled = Vérifier_presence_colonne(Str_format)
        TextBox_LONGUEUR.Enabled = Vérifier_presence_colonne(Str_longueur)
        TextBox_LARGEUR.Enabled = Vérifier_presence_colonne(Str_largeur)
        TextBox_ECHELLE.Enabled = Vérifier_presence_colonne(Str_ECHELLE)


        TextBox_ID_AFFAIRE.Enabled = Vérifier_presence_colonne(Str_ID_AFFAIRE)
        TextBox_ID_EMETTEUR.Enabled = Vérifier_presence_colonne(Str_ID_EMETTEUR)
        TextBox_ID_PHASE.Enabled = Vérifier_presence_colonne(Str_ID_PHASE)
        TextBox_ID_LOT.Enabled = Vérifier_presence_colonne(Str_ID_LOT)
        TextBox_ID_BAT.Enabled = Vérifier_presence_colonne(Str_ID_BAT)
        TextBox_ID_NIVEAU.Enabled = Vérifier_presence_colonne(Str_ID_NIVEAU)
        TextBox_ID_TYPE.Enabled = Vérifier_presence_colonne(Str_ID_TYPE)
        TextBox_ID_NUMERO.Enabled = Vérifier_presence_colonne(Str_ID_NUMERO)
        TextBox_ID_INDICE.Enabled = Vérifier_presence_colonne(Str_ID_INDICE)


        ' Grid rows 0 to 11 stand for the suffixes A to L, so the grid must already hold at least
        ' twelve rows (Load_info adds them). A cell becomes read-only when its column is absent;
        ' for example, if the column named by Str_ind_C is missing, row 2 of the Indice column is
        ' locked.
        DataGridView_Indice.Item(Column_Indice.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_A))
        DataGridView_Indice.Item(Column_Indice.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_B))
        DataGridView_Indice.Item(Column_Indice.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_C))
        DataGridView_Indice.Item(Column_Indice.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_D))
        DataGridView_Indice.Item(Column_Indice.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_E))
        DataGridView_Indice.Item(Column_Indice.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_F))
        DataGridView_Indice.Item(Column_Indice.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_G))
        DataGridView_Indice.Item(Column_Indice.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_H))
        DataGridView_Indice.Item(Column_Indice.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_I))
        DataGridView_Indice.Item(Column_Indice.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_J))
        DataGridView_Indice.Item(Column_Indice.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_K))
        DataGridView_Indice.Item(Column_Indice.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_ind_L))


        ' The same row-to-letter rule applies to the date column: row 0 uses Str_DATE_A and row 11
        ' uses Str_DATE_L.
        DataGridView_Indice.Item(Column_Date.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_A))
        DataGridView_Indice.Item(Column_Date.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_B))
        DataGridView_Indice.Item(Column_Date.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_C))
        DataGridView_Indice.Item(Column_Date.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_D))
        DataGridView_Indice.Item(Column_Date.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_E))
        DataGridView_Indice.Item(Column_Date.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_F))
        DataGridView_Indice.Item(Column_Date.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_G))
        DataGridView_Indice.Item(Column_Date.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_H))
        DataGridView_Indice.Item(Column_Date.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_I))
        DataGridView_Indice.Item(Column_Date.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_J))
        DataGridView_Indice.Item(Column_Date.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_K))
        DataGridView_Indice.Item(Column_Date.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_DATE_L))


        ' The Description column is driven by the Str_Modif_ names, row 0 for A through row 11 for
        ' L.
        DataGridView_Indice.Item(Column_Description_Indice.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_A))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_B))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_C))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_D))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_E))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_F))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_G))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_H))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_I))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_J))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_K))
        DataGridView_Indice.Item(Column_Description_Indice.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_Modif_L))


        ' The Dessiné, Verifié and Approuvé columns below follow the same pattern with the
        ' Str_Dessine_, Str_Verifie_ and Str_Approuver_ names.
        DataGridView_Indice.Item(Column_Dessiné.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_A))
        DataGridView_Indice.Item(Column_Dessiné.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_B))
        DataGridView_Indice.Item(Column_Dessiné.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_C))
        DataGridView_Indice.Item(Column_Dessiné.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_D))
        DataGridView_Indice.Item(Column_Dessiné.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_E))
        DataGridView_Indice.Item(Column_Dessiné.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_F))
        DataGridView_Indice.Item(Column_Dessiné.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_G))
        DataGridView_Indice.Item(Column_Dessiné.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_H))
        DataGridView_Indice.Item(Column_Dessiné.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_I))
        DataGridView_Indice.Item(Column_Dessiné.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_J))
        DataGridView_Indice.Item(Column_Dessiné.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_K))
        DataGridView_Indice.Item(Column_Dessiné.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_Dessine_L))


        DataGridView_Indice.Item(Column_Verifié.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_A))
        DataGridView_Indice.Item(Column_Verifié.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_B))
        DataGridView_Indice.Item(Column_Verifié.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_C))
        DataGridView_Indice.Item(Column_Verifié.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_D))
        DataGridView_Indice.Item(Column_Verifié.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_E))
        DataGridView_Indice.Item(Column_Verifié.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_F))
        DataGridView_Indice.Item(Column_Verifié.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_G))
        DataGridView_Indice.Item(Column_Verifié.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_H))
        DataGridView_Indice.Item(Column_Verifié.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_I))
        DataGridView_Indice.Item(Column_Verifié.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_J))
        DataGridView_Indice.Item(Column_Verifié.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_K))
        DataGridView_Indice.Item(Column_Verifié.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_Verifie_L))


        DataGridView_Indice.Item(Column_Approuvé.Index, 0).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_A))
        DataGridView_Indice.Item(Column_Approuvé.Index, 1).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_B))
        DataGridView_Indice.Item(Column_Approuvé.Index, 2).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_C))
        DataGridView_Indice.Item(Column_Approuvé.Index, 3).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_D))
        DataGridView_Indice.Item(Column_Approuvé.Index, 4).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_E))
        DataGridView_Indice.Item(Column_Approuvé.Index, 5).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_F))
        DataGridView_Indice.Item(Column_Approuvé.Index, 6).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_G))
        DataGridView_Indice.Item(Column_Approuvé.Index, 7).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_H))
        DataGridView_Indice.Item(Column_Approuvé.Index, 8).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_I))
        DataGridView_Indice.Item(Column_Approuvé.Index, 9).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_J))
        DataGridView_Indice.Item(Column_Approuvé.Index, 10).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_K))
        DataGridView_Indice.Item(Column_Approuvé.Index, 11).ReadOnly = Not (Vérifier_presence_colonne(Str_Approuver_L))

        ' Runs last so the colours reflect the ReadOnly flags that were just set above.
        Mise_en_couleur_et_texte()
    End Sub

    ''' <summary>
    ''' Si la colonne est grise alors ajouter un Texte dans la cellule en même temps
    ''' </summary>
    Private Sub Mise_en_couleur_et_texte()

        ' Read-only cells turn light grey and editable ones white. Cells not touched by
        ' Activer_TextBox_Selon_Colonne keep the ReadOnly value Reset_valeurs left, which is
        ' False.
        For i = 0 To DataGridView_Indice.RowCount - 1

            For j = 0 To DataGridView_Indice.ColumnCount - 1

                If DataGridView_Indice.Item(j, i).ReadOnly = True Then
                    DataGridView_Indice.Item(j, i).Style.BackColor = Color.LightGray
                Else

                    DataGridView_Indice.Item(j, i).Style.BackColor = Color.White

                End If

            Next
        Next

        ' The grey background set just above is used as the test for a read-only row. A locked
        ' Indice cell is given the letter of its row, so row 3 shows "D" even though the user
        ' cannot edit it. The cell is looked up by the column name "Column_Indice", so renaming
        ' that column breaks these lines.
        If DataGridView_Indice.Item("Column_Indice", 0).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 0).Value = "A"
        End If
        If DataGridView_Indice.Item("Column_Indice", 1).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 1).Value = "B"
        End If
        If DataGridView_Indice.Item("Column_Indice", 2).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 2).Value = "C"
        End If
        If DataGridView_Indice.Item("Column_Indice", 3).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 3).Value = "D"
        End If
        If DataGridView_Indice.Item("Column_Indice", 4).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 4).Value = "E"
        End If
        If DataGridView_Indice.Item("Column_Indice", 5).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 5).Value = "F"
        End If
        If DataGridView_Indice.Item("Column_Indice", 6).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 6).Value = "G"
        End If
        If DataGridView_Indice.Item("Column_Indice", 7).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 7).Value = "H"
        End If
        If DataGridView_Indice.Item("Column_Indice", 8).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 8).Value = "I"
        End If
        If DataGridView_Indice.Item("Column_Indice", 9).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 9).Value = "J"
        End If
        If DataGridView_Indice.Item("Column_Indice", 10).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 10).Value = "K"
        End If
        If DataGridView_Indice.Item("Column_Indice", 11).Style.BackColor = Color.LightGray Then
            DataGridView_Indice.Item("Column_Indice", 11).Value = "L"
        End If

    End Sub

    ''' <summary>
    ''' Fonction de trié et remplir la CheckedListBox des cartouches da ns Form_Dossier
    ''' </summary>
    Private Sub Remplir_CheckedListBox_Presentations_Triees()
        ' The shared grid is sorted before the list is built, so entry i of
        ' CheckedListBox_Cartouches corresponds to row i of DataGridView_DWG_BD1 in its sorted
        ' order.
        Dim Trie_Datagridview = New Class_Trie_Datagridview

        Trie_Datagridview.Trie_par_bande_Datagridview(Form_Plugins_CAD_V2.DataGridView_DWG_BD1)

        ' Clearing first keeps repeated calls from adding duplicate entries.
        CheckedListBox_Cartouches.Items.Clear()
        For i = 0 To Form_Plugins_CAD_V2.DataGridView_DWG_BD1.RowCount - 1
            ' These three columns are read by name for every row; DRANERO-LAYOUT is added by
            ' Load_info before this method is called.
            Dim row_DRANERO_Layout As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-LAYOUT", i).Value
            Dim row_DRANERO_Handle As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-HANDLE", i).Value
            Dim row_DRANERO_Name_Bloc As String = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-NAME_BLOC", i).Value
            Dim row_DRANERO_Num_Folio As String = ""
            Dim row_DRANERO_Designation_plan_1 As String = ""

            ' The folio name and the first plan designation are read only when their columns
            ' exist; otherwise they stay "" and the label falls back to the next choice.
            If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(Str_Nom_du_folio) Then
                row_DRANERO_Num_Folio = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item(Str_Nom_du_folio, i).Value
            End If
            If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Contains(Str_DESIGNATION_PLAN_1) Then
                row_DRANERO_Designation_plan_1 = Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item(Str_DESIGNATION_PLAN_1, i).Value
            End If

            Dim element_listbox As String = ""
            ' A row with a layout value is labelled as paper space. Any other row is treated as
            ' model space, and it also enables and checks CheckBox_maj_presentation; this method
            ' never unchecks or disables that box.
            If row_DRANERO_Layout IsNot Nothing Then 'C'est un papier 
                element_listbox = Lang.R("PAPIER - ") & row_DRANERO_Layout & " - " & row_DRANERO_Handle
            Else
                CheckBox_maj_presentation.Enabled = True
                CheckBox_maj_presentation.Checked = True
                ' Model labels prefer the folio name, then the first designation, then the block
                ' name, each followed by the handle. For example, a row with folio "F01" gives the
                ' translated "MODEL - FOLIO : " text, then "F01 - " and the handle. In VB a
                ' Nothing string compares equal to "", so a missing value falls through to the
                ' next choice.
                If row_DRANERO_Num_Folio <> "" Then 'C'est un Modèle avec supplément
                    element_listbox = Lang.R("MODEL - FOLIO : ") & row_DRANERO_Num_Folio & " - " & row_DRANERO_Handle
                ElseIf row_DRANERO_Designation_plan_1 <> "" Then
                    element_listbox = Lang.R("MODEL - ") & row_DRANERO_Designation_plan_1 & " - " & row_DRANERO_Handle
                Else
                    element_listbox = Lang.R("MODEL - ") & row_DRANERO_Name_Bloc & " - " & row_DRANERO_Handle
                End If
            End If
            CheckedListBox_Cartouches.Items.Add(element_listbox)
        Next
    End Sub

    ''' <summary>
    ''' Fonction de chargement des informations lors de l'ouverture de Form_Dossier
    ''' </summary>
    Public Sub Load_info()
        ' The flag is raised before any work so the programmatic changes below run with it set.
        bool_en_cours_import = True

        ' Without an open drawing the method returns before the grid or the list is touched.
        If Form_Plugins_CAD_V2.DWG1 Is Nothing Then
            Exit Sub
        End If

        Text = Lang.R("Outils Cartouche - ") & Form_Plugins_CAD_V2.DWG1.Filename
        ' Adds the twelve revision rows, A to L, that the fixed row indexes 0 to 11 in
        ' Activer_TextBox_Selon_Colonne rely on; each call adds twelve more.
        For i = 0 To 11
            DataGridView_Indice.Rows.Add()
        Next

        ' The import below uses Str_Liste_Bloc_DWG_PDG_et_Folio, and the column checks after it
        ' use the Str_ attribute names, so parameters are loaded first. Without a functions folder
        ' the opening is cancelled, as Iniatliser_Paramétre's message says.
        If Not Iniatliser_Paramétre() Then
            Close()
            Exit Sub
        End If
        ' Loads the user settings for this form from file, passing the form itself so the settings
        ' can be applied to it.
        Dim Parametre_outils_Dossier = New Class_Parametre_outils_Dossier
        Parametre_outils_Dossier.Charger_Parametres_Utilisateur_FromFile_DOSSIER_DWG(Me)

        Using DRANERO_Teigha As New Class_DRANERO_Teigha
            ' Model-space and then paper-space attributes are imported into the same shared grid,
            ' both filtered by Str_Liste_Bloc_DWG_PDG_et_Folio and marked "DWG 1". Bounding-box
            ' data is then added for the rows. The Using block disposes the helper once the three
            ' imports are done.
            DRANERO_Teigha.Importer_Datagrdiview_ATTRIBUT_ESPACE_MODEL_avec_filtre(Form_Plugins_CAD_V2.DataGridView_DWG_BD1, Form_Plugins_CAD_V2.DWG1, Str_Liste_Bloc_DWG_PDG_et_Folio, "DWG 1", False)
            DRANERO_Teigha.Importer_Datagrdiview_ATTRIBUT_ESPACE_PAPIER_AVEC_FILTRE(Form_Plugins_CAD_V2.DataGridView_DWG_BD1, Form_Plugins_CAD_V2.DWG1, Str_Liste_Bloc_DWG_PDG_et_Folio, "DWG 1")
            DRANERO_Teigha.Importer_Information_BOUDING_BOX(Form_Plugins_CAD_V2.DWG1, Form_Plugins_CAD_V2.DataGridView_DWG_BD1)
        End Using

        ' An empty grid only produces a message; loading continues and the list ends up empty.
        If Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows.Count = 0 Then
            MsgBox(Lang.R("Aucun cartouche trouvée merci de définir vos blocs dans paramétre"))
        End If

        Using DRANERO_Teigha As New Class_DRANERO_Teigha
            ' Remplir_CheckedListBox_Presentations_Triees reads DRANERO-LAYOUT by name for every
            ' row, so the column has to be present before the list is built.
            DRANERO_Teigha.Ajouter_colonne_datagridview(Form_Plugins_CAD_V2.DataGridView_DWG_BD1, "DRANERO-LAYOUT", False, True)
        End Using

        Remplir_CheckedListBox_Presentations_Triees()

        ' Every listed entry starts checked.
        For i = 0 To CheckedListBox_Cartouches.Items.Count - 1
            CheckedListBox_Cartouches.SetItemChecked(i, True)
        Next

        ' Clears the importing flag on the main plugin form now that the shared grid is filled.
        Form_Plugins_CAD_V2.Bool_en_cours_d_importation = False

        ' Reset_valeurs ends by lowering bool_en_cours_import, so the flag is raised again at once
        ' and stays True while fields are enabled, coloured and filled.
        Reset_valeurs()
        bool_en_cours_import = True

        Activer_TextBox_Selon_Colonne()
        ' Called after the fields have been enabled and coloured, so it works on the final locked
        ' or editable state.
        lecteur_des_données()

        bool_en_cours_import = False
    End Sub
    ''' <summary>
    ''' Remise a rien des variables
    ''' </summary>
    Public Sub Reset_variables()
        ' VB names are case-insensitive, so Str_IND_A here is the same variable as Str_ind_A used
        ' in Activer_TextBox_Selon_Colonne. The same holds for the other groups cleared below.
        Str_IND_A = "" : Str_IND_B = "" : Str_IND_C = "" : Str_IND_D = "" : Str_IND_E = "" : Str_IND_F = "" : Str_IND_G = "" : Str_IND_H = "" : Str_IND_I = "" : Str_IND_J = "" : Str_IND_K = "" : Str_IND_L = ""
        Str_APPROUVER_A = "" : Str_APPROUVER_B = "" : Str_APPROUVER_C = "" : Str_APPROUVER_D = "" : Str_APPROUVER_E = "" : Str_APPROUVER_F = "" : Str_APPROUVER_G = "" : Str_APPROUVER_H = "" : Str_APPROUVER_I = "" : Str_APPROUVER_J = "" : Str_APPROUVER_K = "" : Str_APPROUVER_L = ""
        Str_DESSINE_A = "" : Str_DESSINE_B = "" : Str_DESSINE_C = "" : Str_DESSINE_D = "" : Str_DESSINE_E = "" : Str_DESSINE_F = "" : Str_DESSINE_G = "" : Str_DESSINE_H = "" : Str_DESSINE_I = "" : Str_DESSINE_J = "" : Str_DESSINE_K = "" : Str_DESSINE_L = ""
        Str_DATE_A = "" : Str_DATE_B = "" : Str_DATE_C = "" : Str_DATE_D = "" : Str_DATE_E = "" : Str_DATE_F = "" : Str_DATE_G = "" : Str_DATE_H = "" : Str_DATE_I = "" : Str_DATE_J = "" : Str_DATE_K = "" : Str_DATE_L = ""
        Str_DESIGNATION_A = "" : Str_DESIGNATION_B = "" : Str_DESIGNATION_C = "" : Str_DESIGNATION_D = "" : Str_DESIGNATION_E = "" : Str_DESIGNATION_F = "" : Str_DESIGNATION_G = "" : Str_DESIGNATION_H = "" : Str_DESIGNATION_I = "" : Str_DESIGNATION_J = "" : Str_DESIGNATION_K = "" : Str_DESIGNATION_L = ""
        Str_MODIF_A = "" : Str_MODIF_B = "" : Str_MODIF_C = "" : Str_MODIF_D = "" : Str_MODIF_E = "" : Str_MODIF_F = "" : Str_MODIF_G = "" : Str_MODIF_H = "" : Str_MODIF_I = "" : Str_MODIF_J = "" : Str_MODIF_K = "" : Str_MODIF_L = ""
        Str_VERIFIE_A = "" : Str_VERIFIE_B = "" : Str_VERIFIE_C = "" : Str_VERIFIE_D = "" : Str_VERIFIE_E = "" : Str_VERIFIE_F = "" : Str_VERIFIE_G = "" : Str_VERIFIE_H = "" : Str_VERIFIE_I = "" : Str_VERIFIE_J = "" : Str_VERIFIE_K = "" : Str_VERIFIE_L = ""
        ' Clears the attribute names behind the text boxes. Activer_TextBox_Selon_Colonne passes
        ' these same variables to Vérifier_presence_colonne.
        Str_NOM_SOCIETE = "" : Str_ADRESSE = "" : Str_CODE_POSTAL_VILLE = "" : Str_CONTACT = "" : Str_Mail = "" : Str_CLIENT1 = "" : Str_CLIENT2 = "" : Str_CLIENT3 = "" : Str_AFFAIRE1 = "" : Str_AFFAIRE2 = "" : Str_AFFAIRE3 = "" : Str_NUM_AFFAIRE = "" : Str_N_PLAN = "" : Str_DESIGNATION_PLAN_1 = "" : Str_DESIGNATION_PLAN_2 = "" : Str_DESIGNATION_PLAN_3 = "" : Str_Nom_du_folio = "" : Str_Repere_folio = "" : Str_Nombre_folio = "" : Str_Folio_suivant_nombre = "" : Str_IK1_MAX = "" : Str_IK23_MAX = "" : Str_REGIME_NEUTRE = ""
        Str_Date_premiere_diffusion = "" : Str_Date = "" : Str_format = "" : Str_longueur = "" : Str_largeur = "" : Str_ECHELLE = ""
        Str_ID_AFFAIRE = "" : Str_ID_EMETTEUR = "" : Str_ID_PHASE = "" : Str_ID_LOT = "" : Str_ID_BAT = "" : Str_ID_NIVEAU = "" : Str_ID_TYPE = "" : Str_ID_NUMERO = "" : Str_ID_INDICE = ""
    End Sub
#End Region

    Private Sub GroupBox5_Enter(sender As Object, e As EventArgs) Handles GroupBox5.Enter


    End Sub

    ''' <summary>
    ''' Checks every entry, then repeats the refresh sequence that closes Load_info. Reset_valeurs
    ''' lowers the flag, so it is raised again before fields are enabled and read, then lowered at
    ''' the end.
    ''' </summary>
    Private Sub ToolStripButton_cocher_cartouche_Click(sender As Object, e As EventArgs) Handles ToolStripButton_cocher_cartouche.Click
        For i = 0 To CheckedListBox_Cartouches.Items.Count - 1
            CheckedListBox_Cartouches.SetItemChecked(i, True)
        Next

        Reset_valeurs()
        bool_en_cours_import = True
        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()
        bool_en_cours_import = False
    End Sub
End Class
