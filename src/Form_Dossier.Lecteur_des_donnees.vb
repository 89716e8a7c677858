' Takes the current contents of the dossier form and passes each one, paired with its key
' constant, to Lecture_des_valeurs. Only fields the user can edit are passed: a text box is
' skipped when it is disabled, and a cell of the revision grid is skipped when it is read-only.
' The text boxes come first, in on-screen groups: company and contact details, client lines,
' project lines, plan designation, sheet characteristics, then the identifier parts. The grid
' follows, one column at a time, each over rows 0 to 11, with row n paired with the key ending in
' letter A+n. The flag bool_en_cours_import is True for every call and is set back to False only
' after the last one.
Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Public, so code outside the form can run it, and it takes no arguments. All input comes from
    ''' the current state of the form's controls. A text box that the form has disabled gives no
    ''' call at all, so the key for a disabled field is never passed. That is different from passing
    ''' an empty string. Nothing is returned here, and any outcome depends on what
    ''' Lecture_des_valeurs does with each key and value pair.
    ''' </summary>
    Public Sub lecteur_des_données()
        ' Raised before the first read and lowered only at the end, so it stays True through every
        ' call to Lecture_des_valeurs below. Any code that runs during those calls and reads this
        ' shared field sees True. Keep any new reads between this line and the reset at the end of
        ' the method.
        bool_en_cours_import = True
        ' Enabled is the only filter. Visibility and content are not checked, so an enabled but
        ' empty box still gives a call with an empty string, because TextBox.Text returns an empty
        ' string, not Nothing. Text is passed exactly as typed, with no trimming or validation.
        If TextBox_Nom_societe.Enabled = True Then Lecture_des_valeurs(Str_NOM_SOCIETE, TextBox_Nom_societe.Text)
        If TextBox_ADRESSE.Enabled = True Then Lecture_des_valeurs(Str_ADRESSE, TextBox_ADRESSE.Text)
        If TextBox_CODE_POSTAL_VILLE.Enabled = True Then Lecture_des_valeurs(Str_CODE_POSTAL_VILLE, TextBox_CODE_POSTAL_VILLE.Text)
        If TextBox_CONTACT.Enabled = True Then Lecture_des_valeurs(Str_CONTACT, TextBox_CONTACT.Text)
        ' The mail address goes through as raw text, with no format check here.
        If TextBox_MAIL.Enabled = True Then Lecture_des_valeurs(Str_Mail, TextBox_MAIL.Text)
        'client'
        If TextBox_CLIENT1.Enabled = True Then Lecture_des_valeurs(Str_CLIENT1, TextBox_CLIENT1.Text)
        If TextBox_CLIENT2.Enabled = True Then Lecture_des_valeurs(Str_CLIENT2, TextBox_CLIENT2.Text)
        If TextBox_CLIENT3.Enabled = True Then Lecture_des_valeurs(Str_CLIENT3, TextBox_CLIENT3.Text)
        'affaire'
        If TextBox_AFFAIRE1.Enabled = True Then Lecture_des_valeurs(Str_AFFAIRE1, TextBox_AFFAIRE1.Text)
        If TextBox_AFFAIRE2.Enabled = True Then Lecture_des_valeurs(Str_AFFAIRE2, TextBox_AFFAIRE2.Text)
        If TextBox_AFFAIRE3.Enabled = True Then Lecture_des_valeurs(Str_AFFAIRE3, TextBox_AFFAIRE3.Text)
        ' The project number is passed as a string. It is not parsed into a number here, so
        ' leading zeros or letters reach Lecture_des_valeurs unchanged.
        If TextBox_NUM_AFFAIRE.Enabled = True Then Lecture_des_valeurs(Str_NUM_AFFAIRE, TextBox_NUM_AFFAIRE.Text)
        If TextBox_N_PLAN.Enabled = True Then Lecture_des_valeurs(Str_N_PLAN, TextBox_N_PLAN.Text)
        'designation du plan'
        If TextBox_DESIGNATION_PLAN_1.Enabled = True Then Lecture_des_valeurs(Str_DESIGNATION_PLAN_1, TextBox_DESIGNATION_PLAN_1.Text)
        If TextBox_DESIGNATION_PLAN_2.Enabled = True Then Lecture_des_valeurs(Str_DESIGNATION_PLAN_2, TextBox_DESIGNATION_PLAN_2.Text)
        If TextBox_DESIGNATION_PLAN_3.Enabled = True Then Lecture_des_valeurs(Str_DESIGNATION_PLAN_3, TextBox_DESIGNATION_PLAN_3.Text)
        'caractèristique du projet'
        If TextBox_Nom_du_folio.Enabled = True Then Lecture_des_valeurs(Str_Nom_du_folio, TextBox_Nom_du_folio.Text)
        If TextBox_REPERE_FOLIO.Enabled = True Then Lecture_des_valeurs(Str_Repere_folio, TextBox_REPERE_FOLIO.Text)
        ' Sheet counts and the next-sheet value are read as text. Nothing here converts them to
        ' integers, so a non-numeric entry such as "abc" is passed through as is.
        If TextBox_NOMBRE_FOLIO.Enabled = True Then Lecture_des_valeurs(Str_Nombre_folio, TextBox_NOMBRE_FOLIO.Text)
        If TextBox_FOLIO_SUIVANT.Enabled = True Then Lecture_des_valeurs(Str_Folio_suivant_nombre, TextBox_FOLIO_SUIVANT.Text)
        ' The two maximum values and the neutral regime below are also plain strings, with no unit
        ' or range check in this method.
        If TextBox_IK1_MAX.Enabled = True Then Lecture_des_valeurs(Str_IK1_MAX, TextBox_IK1_MAX.Text)
        If TextBox_IK23_MAX.Enabled = True Then Lecture_des_valeurs(Str_IK23_MAX, TextBox_IK23_MAX.Text)
        If TextBox_REGIME_NEUTRE.Enabled = True Then Lecture_des_valeurs(Str_REGIME_NEUTRE, TextBox_REGIME_NEUTRE.Text)
        ' Both dates come from text boxes, so they are passed as typed, in whatever format the
        ' user entered. No date parsing happens here.
        If TextBox_Date.Enabled = True Then Lecture_des_valeurs(Str_Date, TextBox_Date.Text)
        If TextBox_DATE_1er_diffusion.Enabled = True Then Lecture_des_valeurs(Str_Date_premiere_diffusion, TextBox_DATE_1er_diffusion.Text)
        If TextBox_FORMAT.Enabled = True Then Lecture_des_valeurs(Str_format, TextBox_FORMAT.Text)
        ' Length, width and scale follow the format field as separate raw strings. This method
        ' does not check that they match the chosen format.
        If TextBox_LONGUEUR.Enabled = True Then Lecture_des_valeurs(Str_longueur, TextBox_LONGUEUR.Text)
        If TextBox_LARGEUR.Enabled = True Then Lecture_des_valeurs(Str_largeur, TextBox_LARGEUR.Text)
        If TextBox_ECHELLE.Enabled = True Then Lecture_des_valeurs(Str_ECHELLE, TextBox_ECHELLE.Text)
        'id'
        If TextBox_ID_AFFAIRE.Enabled = True Then Lecture_des_valeurs(Str_ID_AFFAIRE, TextBox_ID_AFFAIRE.Text)
        If TextBox_ID_EMETTEUR.Enabled = True Then Lecture_des_valeurs(Str_ID_EMETTEUR, TextBox_ID_EMETTEUR.Text)
        If TextBox_ID_PHASE.Enabled = True Then Lecture_des_valeurs(Str_ID_PHASE, TextBox_ID_PHASE.Text)
        If TextBox_ID_LOT.Enabled = True Then Lecture_des_valeurs(Str_ID_LOT, TextBox_ID_LOT.Text)
        If TextBox_ID_BAT.Enabled = True Then Lecture_des_valeurs(Str_ID_BAT, TextBox_ID_BAT.Text)
        If TextBox_ID_NIVEAU.Enabled = True Then Lecture_des_valeurs(Str_ID_NIVEAU, TextBox_ID_NIVEAU.Text)
        If TextBox_ID_TYPE.Enabled = True Then Lecture_des_valeurs(Str_ID_TYPE, TextBox_ID_TYPE.Text)
        If TextBox_ID_NUMERO.Enabled = True Then Lecture_des_valeurs(Str_ID_NUMERO, TextBox_ID_NUMERO.Text)
        ' This is the last text box. From here on, values come from DataGridView_Indice instead of
        ' text boxes.
        If TextBox_ID_INDICE.Enabled = True Then Lecture_des_valeurs(Str_ID_INDICE, TextBox_ID_INDICE.Text)
        ' The indexer takes the column index first and the row index second. The grid must have at
        ' least 12 rows (indices 0 to 11), or the indexer throws ArgumentOutOfRangeException.
        ' Column_Indice.Index is its position in the Columns collection, which does not change
        ' when a user drags columns on screen. The cell's ReadOnly property is True when the cell,
        ' its row, its column or the whole grid is read-only, and any of these skips the call.
        If DataGridView_Indice.Item(Column_Indice.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_A, DataGridView_Indice.Item(Column_Indice.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_B, DataGridView_Indice.Item(Column_Indice.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_C, DataGridView_Indice.Item(Column_Indice.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_D, DataGridView_Indice.Item(Column_Indice.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_E, DataGridView_Indice.Item(Column_Indice.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_F, DataGridView_Indice.Item(Column_Indice.Index, 5).Value)
        ' Row 6 pairs with the key ending in G (A plus 6). Adding a row or a suffix means keeping
        ' this offset in step across all six columns.
        If DataGridView_Indice.Item(Column_Indice.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_G, DataGridView_Indice.Item(Column_Indice.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_H, DataGridView_Indice.Item(Column_Indice.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_I, DataGridView_Indice.Item(Column_Indice.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_J, DataGridView_Indice.Item(Column_Indice.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_K, DataGridView_Indice.Item(Column_Indice.Index, 10).Value)
        If DataGridView_Indice.Item(Column_Indice.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_IND_L, DataGridView_Indice.Item(Column_Indice.Index, 11).Value)
        ' The date column starts at row 0 again. Value is passed as the object the cell holds, not
        ' as text, so an empty cell can pass Nothing, unlike the text boxes above.
        If DataGridView_Indice.Item(Column_Date.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_A, DataGridView_Indice.Item(Column_Date.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_B, DataGridView_Indice.Item(Column_Date.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_C, DataGridView_Indice.Item(Column_Date.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_D, DataGridView_Indice.Item(Column_Date.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_E, DataGridView_Indice.Item(Column_Date.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_F, DataGridView_Indice.Item(Column_Date.Index, 5).Value)
        ' Row 6 of the date column goes with Str_DATE_G, in the same letter pattern as the
        ' revision letters.
        If DataGridView_Indice.Item(Column_Date.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_G, DataGridView_Indice.Item(Column_Date.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_H, DataGridView_Indice.Item(Column_Date.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_I, DataGridView_Indice.Item(Column_Date.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_J, DataGridView_Indice.Item(Column_Date.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_K, DataGridView_Indice.Item(Column_Date.Index, 10).Value)
        If DataGridView_Indice.Item(Column_Date.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_DATE_L, DataGridView_Indice.Item(Column_Date.Index, 11).Value)
        ' Description cells follow the same row-to-letter rule. For example, an editable row 2
        ' description passes Str_MODIF_C with that cell's object value.
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_A, DataGridView_Indice.Item(Column_Description_Indice.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_B, DataGridView_Indice.Item(Column_Description_Indice.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_C, DataGridView_Indice.Item(Column_Description_Indice.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_D, DataGridView_Indice.Item(Column_Description_Indice.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_E, DataGridView_Indice.Item(Column_Description_Indice.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_F, DataGridView_Indice.Item(Column_Description_Indice.Index, 5).Value)
        ' Each cell's ReadOnly state is checked on its own, so one row can pass its description
        ' while another row's description is skipped.
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_G, DataGridView_Indice.Item(Column_Description_Indice.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_H, DataGridView_Indice.Item(Column_Description_Indice.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_I, DataGridView_Indice.Item(Column_Description_Indice.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_J, DataGridView_Indice.Item(Column_Description_Indice.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_K, DataGridView_Indice.Item(Column_Description_Indice.Index, 10).Value)
        If DataGridView_Indice.Item(Column_Description_Indice.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_MODIF_L, DataGridView_Indice.Item(Column_Description_Indice.Index, 11).Value)
        ' The approval column pairs rows 0 to 11 with the keys ending A to L.
        If DataGridView_Indice.Item(Column_Approuvé.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_A, DataGridView_Indice.Item(Column_Approuvé.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_B, DataGridView_Indice.Item(Column_Approuvé.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_C, DataGridView_Indice.Item(Column_Approuvé.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_D, DataGridView_Indice.Item(Column_Approuvé.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_E, DataGridView_Indice.Item(Column_Approuvé.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_F, DataGridView_Indice.Item(Column_Approuvé.Index, 5).Value)
        ' Row 6 approval goes with Str_APPROUVER_G.
        If DataGridView_Indice.Item(Column_Approuvé.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_G, DataGridView_Indice.Item(Column_Approuvé.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_H, DataGridView_Indice.Item(Column_Approuvé.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_I, DataGridView_Indice.Item(Column_Approuvé.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_J, DataGridView_Indice.Item(Column_Approuvé.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_K, DataGridView_Indice.Item(Column_Approuvé.Index, 10).Value)
        If DataGridView_Indice.Item(Column_Approuvé.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_APPROUVER_L, DataGridView_Indice.Item(Column_Approuvé.Index, 11).Value)
        ' The verification column repeats the same 12-row pattern, read after every approval cell.
        If DataGridView_Indice.Item(Column_Verifié.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_A, DataGridView_Indice.Item(Column_Verifié.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_B, DataGridView_Indice.Item(Column_Verifié.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_C, DataGridView_Indice.Item(Column_Verifié.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_D, DataGridView_Indice.Item(Column_Verifié.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_E, DataGridView_Indice.Item(Column_Verifié.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_F, DataGridView_Indice.Item(Column_Verifié.Index, 5).Value)
        ' Row 6 verification goes with Str_VERIFIE_G.
        If DataGridView_Indice.Item(Column_Verifié.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_G, DataGridView_Indice.Item(Column_Verifié.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_H, DataGridView_Indice.Item(Column_Verifié.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_I, DataGridView_Indice.Item(Column_Verifié.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_J, DataGridView_Indice.Item(Column_Verifié.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_K, DataGridView_Indice.Item(Column_Verifié.Index, 10).Value)
        If DataGridView_Indice.Item(Column_Verifié.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_VERIFIE_L, DataGridView_Indice.Item(Column_Verifié.Index, 11).Value)
        ' The drafting column is the last grid column read, again from row 0 to row 11.
        If DataGridView_Indice.Item(Column_Dessiné.Index, 0).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_A, DataGridView_Indice.Item(Column_Dessiné.Index, 0).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 1).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_B, DataGridView_Indice.Item(Column_Dessiné.Index, 1).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 2).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_C, DataGridView_Indice.Item(Column_Dessiné.Index, 2).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 3).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_D, DataGridView_Indice.Item(Column_Dessiné.Index, 3).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 4).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_E, DataGridView_Indice.Item(Column_Dessiné.Index, 4).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 5).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_F, DataGridView_Indice.Item(Column_Dessiné.Index, 5).Value)
        ' Row 6 drafting goes with Str_DESSINE_G.
        If DataGridView_Indice.Item(Column_Dessiné.Index, 6).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_G, DataGridView_Indice.Item(Column_Dessiné.Index, 6).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 7).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_H, DataGridView_Indice.Item(Column_Dessiné.Index, 7).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 8).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_I, DataGridView_Indice.Item(Column_Dessiné.Index, 8).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 9).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_J, DataGridView_Indice.Item(Column_Dessiné.Index, 9).Value)
        If DataGridView_Indice.Item(Column_Dessiné.Index, 10).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_K, DataGridView_Indice.Item(Column_Dessiné.Index, 10).Value)
        ' Row 11, the last row, goes with the L suffix. Rows past index 11 are never read, even
        ' when the grid has more.
        If DataGridView_Indice.Item(Column_Dessiné.Index, 11).ReadOnly() = False Then Lecture_des_valeurs(Str_DESSINE_L, DataGridView_Indice.Item(Column_Dessiné.Index, 11).Value)
        ' Lowered only after every text box and all 72 grid cells (6 columns × 12 rows) have been
        ' checked, so the flag covers the whole set of reads, not each single call.
        bool_en_cours_import = False
    End Sub

End Class
