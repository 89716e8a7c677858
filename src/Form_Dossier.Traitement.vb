' Runs the drawing-folder treatments chosen by check boxes on this form, and edits the table that
' links the program's variables to title-block attributes. Executer_traitement calls the enabled
' steps in a fixed order, working on the drawing Form_Plugins_CAD_V2.DWG1 and the grids on that
' main form. Creer_presentation builds one layout per block that has a bounding box,
' Imprimer_le_dossier prints the layouts in their stored order, and Repérer_folio_suivant cycles
' through the title blocks to write each one's next folio mark. Iniatliser_Paramétre fills
' DataGridView_mes_cartouches and sets Int_pourcentage_presentation, which Creer_presentation
' later reads. Dragging an attribute node from TreeView_Blocs onto the grid adds it to that row,
' and the search box hides the rows that do not match.
Imports System.ComponentModel

Partial Public Class Form_Dossier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates a template layout, then walks DataGridView_DWG_BD1 and reads each row's
    ''' DRANERO-HANDLE to get that block's four-value bounding box. It creates a layout named from
    ''' "Folio " plus a counter for each block whose box is non-zero, then deletes the template. The
    ''' Using block disposes the drawing helper even if a step throws.
    ''' </summary>
    Public Sub Creer_presentation()
        Using mon_dwg As New Class_DRANERO_Teigha
            ' The counter only advances after a layout is created, so folio names stay consecutive
            ' when rows are skipped. Three rows whose bounding sums are 12, 0 and 30 give "Folio
            ' 1" and "Folio 2", and the middle row consumes no number.
            Dim compteur = 1
            ' Creation Du modéle présentation
            mon_dwg.Creation_modele_presentation(Form_Plugins_CAD_V2.DWG1, Form_Plugins_CAD_V2.lm1)

            For i As Integer = 0 To (Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows.Count) - 1
                ' The returned array replaces this one on the next line, so only the result's
                ' length matters, and indices 0 to 3 must exist in it.
                Dim lst_vue_bloc(3) As Double
                lst_vue_bloc = mon_dwg.Boundig_bloc_Handle(Form_Plugins_CAD_V2.DWG1, Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Item("DRANERO-HANDLE", i).Value)
                ' Only the sum is tested. A handle that yields four zeros, or any four values that
                ' add up to zero, is treated as having no bounding box and gets no layout.
                Dim somme_boundig As Double = lst_vue_bloc(0) + lst_vue_bloc(1) + lst_vue_bloc(2) + lst_vue_bloc(3)
                If somme_boundig <> 0 Then
                    ' Création des vues AutoCAD / présentation
                    Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Création : ") & Lang.R("Folio ") & compteur, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)
                    ' The percentage comes from NumericUpDown_Option_pourcentage, copied into
                    ' Int_pourcentage_presentation at the end of Iniatliser_Paramétre.
                    mon_dwg.Création_une_presentation(Form_Plugins_CAD_V2.DWG1, Form_Plugins_CAD_V2.lm1, Lang.R("Folio ") & compteur, lst_vue_bloc, Int_pourcentage_presentation)
                    compteur = compteur + 1
                End If
            Next
            ' suppression du modele de présentation
            mon_dwg.Suppresion_modele_presentation(Form_Plugins_CAD_V2.lm1)
        End Using

    End Sub

    ''' <summary>
    ''' Rebuilds the layout list of DWG1 in DataGridView_DWG_BD2, sorts it by DRANERO-ORDER_LAYOUT
    ''' and hands the sorted grid to the PDF routine, so the grid's row order is the order passed
    ''' on.
    ''' </summary>
    Public Sub Imprimer_le_dossier()

        ' Columns are cleared as well as rows, so the order column checked below can only come
        ' from the fresh listing and never from an earlier run.
        Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Clear()
        Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Rows.Clear()
        Using mon_dwg As New Class_DRANERO_Teigha()
            mon_dwg.Liste_Layout_dans_DATAGRIDVIEW(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, Form_Plugins_CAD_V2.DWG1, "DWG 1", False)
            ' Without the DRANERO-ORDER_LAYOUT column nothing is printed, and no message is
            ' shown.
            If mon_dwg.Verification_presence_colonne(Form_Plugins_CAD_V2.DataGridView_DWG_BD2, "DRANERO-ORDER_LAYOUT") = True Then
                ' The DataGridView sorts by comparing the cell values. If this column holds text,
                ' "10" comes before "2".
                Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Sort(Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns("DRANERO-ORDER_LAYOUT"), ListSortDirection.Ascending)
                Using mon_pdf As New Class_PDF()
                    mon_pdf.Imprimer_suivant_Dialog_Nœud_Creer_PDF_presentation(Form_Plugins_CAD_V2.DWG1, True, True, Form_Plugins_CAD_V2.DataGridView_DWG_BD2)
                End Using
            End If
        End Using


    End Sub

    ''' <summary>
    ''' The enabled steps run in this fixed sequence whatever order the boxes were ticked in.
    ''' Printing comes before the date and next-folio steps, so anything those two steps change in
    ''' this run happens after the print.
    ''' </summary>
    Public Sub Executer_traitement()

        If CheckBox_last_indice_folio.Checked = True Then
            Repérer_le_dernier_indice()
        End If

        If CheckBox_MAJ_Sommaire.Checked = True Then
            Repèrer_Sommaire()
        End If

        If CheckBox_nombre_folio.Checked = True Then
            Repérer_le_nombre_folio_total()
        End If

        If CheckBox_folio.Checked = True Then

            Repérer_chaque_folio()
        End If

        If CheckBox_maj_presentation.Checked = True Then
            Creer_presentation()
        End If

        If CheckBox_imprimer.Checked = True Then
            Imprimer_le_dossier()
        End If

        If CheckBox_reperer_date_day.Checked = True Then
            Repérer_date_now()
        End If

        If CheckBox_folio_suivant.Checked = True Then
            Repérer_folio_suivant()
        End If


    End Sub


    ''' <summary>
    ''' Makes three passes over the title-block list. The first checks and selects each entry alone
    ''' and records the text of TextBox_REPERE_FOLIO for it. The second writes to each entry the
    ''' mark recorded for the entry after it, wrapping from the last to the first. With marks 1/3,
    ''' 2/3 and 3/3, the next-folio values become 2/3, 3/3 and 1/3. The last pass re-checks every
    ''' entry and reloads the form's values.
    ''' </summary>
    Public Sub Repérer_folio_suivant()
        ' With no entries there is nothing to read or write, so the method returns before touching
        ' any state.
        If CheckedListBox_Cartouches.Items.Count = 0 Then
            Exit Sub
        End If
        Dim lst_num_folio(0 To (CheckedListBox_Cartouches.Items.Count - 1)) As String
        ' All entries are unchecked first, so during each pass only the entry being handled is
        ' checked.
        For i As Integer = 0 To (CheckedListBox_Cartouches.Items.Count - 1)
            CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next


        ' Lecture des cartouches et mise à jour des variables
        CheckedListBox_Cartouches.SelectedIndex = -1

        For i As Integer = 0 To (CheckedListBox_Cartouches.Items.Count - 1)
            CheckedListBox_Cartouches.SetItemChecked(i, True)
            CheckedListBox_Cartouches.SelectedIndex = i
            ' Pending window messages are processed before the text box is read, so the mark read
            ' is the one shown after selecting entry i.
            Application.DoEvents()
            lst_num_folio(i) = TextBox_REPERE_FOLIO.Text

            CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next

        'Valeur du folio suivant
        For i As Integer = 0 To (CheckedListBox_Cartouches.Items.Count - 1)
            CheckedListBox_Cartouches.SetItemChecked(i, True)
            CheckedListBox_Cartouches.SelectedIndex = i
            Dim decallage As Integer
            ' Every entry except the last takes the mark of the following entry. The last wraps to
            ' index 0.
            If i < (CheckedListBox_Cartouches.Items.Count - 1) Then
                decallage = i + 1
            Else
                decallage = 0 'Si c'est le dernier élément, on prend donc le folio1 pour modèle
            End If
            ' The value is written while entry i is the only checked and selected entry.
            TextBox_FOLIO_SUIVANT.Text = lst_num_folio(decallage)
            Écriture_valeurs(Str_Folio_suivant_nombre, TextBox_FOLIO_SUIVANT.Text)
            Application.DoEvents()
            CheckedListBox_Cartouches.SetItemChecked(i, False)
        Next


        ' On repasse en mode coché pour tout activer
        For i As Integer = 0 To (CheckedListBox_Cartouches.Items.Count - 1)
            ' Every entry ends up checked, whatever the check state was before the method ran.
            CheckedListBox_Cartouches.SetItemChecked(i, True)
        Next

        ' The reset and the reload run only after all three passes, so the text boxes show the
        ' stored values again and not the last entry used in the loops.
        Reset_valeurs()

        Activer_TextBox_Selon_Colonne()
        lecteur_des_données()

    End Sub


    ''' <summary>
    ''' Validated fires only after the box loses focus and passes validation, so the folio name is
    ''' stored once per edit, not on every keystroke.
    ''' </summary>
    Private Sub TextBox_Nom_du_folio_Validated(sender As Object, e As EventArgs) Handles TextBox_Nom_du_folio.Validated
        Écriture_valeurs(Str_Nom_du_folio, TextBox_Nom_du_folio.Text)
    End Sub


    ''' <summary>
    ''' Ticks every treatment. The layout option is ticked only when it is enabled, so a disabled
    ''' option keeps its current state.
    ''' </summary>
    Private Sub ToolStripButton_cocher_all_traitement_Click(sender As Object, e As EventArgs) Handles ToolStripButton_cocher_all_traitement.Click
        CheckBox_last_indice_folio.Checked = True
        CheckBox_MAJ_Sommaire.Checked = True
        CheckBox_nombre_folio.Checked = True
        CheckBox_folio.Checked = True
        If CheckBox_maj_presentation.Enabled Then
            CheckBox_maj_presentation.Checked = True
        End If
        CheckBox_imprimer.Checked = True
        CheckBox_reperer_date_day.Checked = True
        CheckBox_folio_suivant.Checked = True
    End Sub

    ''' <summary>
    ''' The mirror of the tick-all button, with the same guard on the disabled layout option.
    ''' </summary>
    Private Sub ToolStripButton_décocher_all_traitement_Click(sender As Object, e As EventArgs) Handles ToolStripButton_décocher_all_traitement.Click
        CheckBox_last_indice_folio.Checked = False
        CheckBox_MAJ_Sommaire.Checked = False
        CheckBox_nombre_folio.Checked = False
        CheckBox_folio.Checked = False
        If CheckBox_maj_presentation.Enabled Then
            CheckBox_maj_presentation.Checked = False
        End If
        CheckBox_imprimer.Checked = False
        CheckBox_reperer_date_day.Checked = False
        CheckBox_folio_suivant.Checked = False

    End Sub

    ''' <summary>
    ''' Translates the form, then points the main form's RichTextBox_Externe at this form's
    ''' information box before Load_info runs.
    ''' </summary>
    Private Sub Form_Dossier_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Traduction_Form.traduction_Form_Dossier(Me)
        'pour les infos textbox

        Form_Plugins_CAD_V2.RichTextBox_Externe = RichTextBox_Info_Commande_2
        Load_info()
    End Sub

    ''' <summary>
    ''' The only trigger shown here for the batch. Each treatment runs once, in the order set by
    ''' Executer_traitement.
    ''' </summary>
    Private Sub Button_Executer_Click(sender As Object, e As EventArgs) Handles Button_Executer.Click

        Executer_traitement()

    End Sub

    ''' <summary>
    ''' Returns False only when the plugins folder is still blank after the settings dialog closes.
    ''' In every other case it fills the block tree, adds the fixed variable rows, loads the saved
    ''' settings into the grid, colours the tree and copies the percentage. In VB a Nothing string
    ''' compares equal to "", so a null folder also opens the dialog.
    ''' </summary>
    Private Function Iniatliser_Paramétre() As Boolean
        Iniatliser_Paramétre = True
        If Form_Plugins_CAD_V2.Str_mon_dossier_plugins = "" Then
            Using Dialog_Paramétre As New Dialog_Paramétre()
                ' The dialog is modal, so the folder is checked again only after the user closes
                ' it.
                Dialog_Paramétre.ShowDialog()
            End Using
            ' Si le chemin est toujours vide, annuler l'exploration
            If String.IsNullOrWhiteSpace(Form_Plugins_CAD_V2.Str_mon_dossier_plugins) Then
                MsgBox(Lang.R("Dossier fonction introuvable merci de définir votre dossier fonction, ouverture paramétre annulé"))
                Iniatliser_Paramétre = False
                Exit Function
            End If
        End If

        ' REMPLIR DONC L4ARBRE DEROULANT

        Using mon_dwg As New Class_DRANERO_Teigha()
            ' The tree lists blocks as parent nodes and their attributes as children. Only child
            ' nodes can be dragged into the grid.
            mon_dwg.Remplir_TreeView_Blocs_Et_Attributs(TreeView_Blocs, Form_Plugins_CAD_V2.DWG1)
        End Using


        ' Valeurs proposées pour les attributs renvoyés dans AutoCAD

        Ajouter_valeur_mes_cartouches(Lang.R("Société - Nom de votre société"), "Str_NOM_SOCIETE")
        Ajouter_valeur_mes_cartouches(Lang.R("Société - Adresse"), "Str_ADRESSE")
        Ajouter_valeur_mes_cartouches(Lang.R("Société - Code postal et ville"), "Str_CODE_POSTAL_VILLE")
        Ajouter_valeur_mes_cartouches(Lang.R("Société - Contact"), "Str_CONTACT")
        Ajouter_valeur_mes_cartouches(Lang.R("Société - Mail"), "Str_Mail")

        Ajouter_valeur_mes_cartouches(Lang.R("Client - Client 1"), "Str_CLIENT1")
        Ajouter_valeur_mes_cartouches(Lang.R("Client - Client 2"), "Str_CLIENT2")
        Ajouter_valeur_mes_cartouches(Lang.R("Client - Client 3"), "Str_CLIENT3")

        Ajouter_valeur_mes_cartouches(Lang.R("Affaire - Titre de l’affaire"), "Str_AFFAIRE1")
        Ajouter_valeur_mes_cartouches(Lang.R("Affaire - Sous-titre de l’affaire 1"), "Str_AFFAIRE2")
        Ajouter_valeur_mes_cartouches(Lang.R("Affaire - Sous-titre de l’affaire 2"), "Str_AFFAIRE3")
        Ajouter_valeur_mes_cartouches(Lang.R("Affaire - N° d’Affaire"), "Str_NUM_AFFAIRE")


        Ajouter_valeur_mes_cartouches(Lang.R("Document - N° Plan"), "Str_N_PLAN")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Désignation 1"), "Str_DESIGNATION_PLAN_1")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Désignation 2"), "Str_DESIGNATION_PLAN_2")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Désignation 3"), "Str_DESIGNATION_PLAN_3")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Nom du folio"), "Str_Nom_du_folio")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Repère Folios"), "Str_Repere_folio")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Nombre Folios"), "Str_Nombre_folio")
        Ajouter_valeur_mes_cartouches(Lang.R("Document - Nombre Folios Suivant"), "Str_Folio_suivant_nombre")


        Ajouter_valeur_mes_cartouches(Lang.R("Informations complémentaires - IK1 Max"), "Str_IK1_MAX")
        Ajouter_valeur_mes_cartouches(Lang.R("Informations complémentaires - IK2/3 Max"), "Str_IK23_MAX")
        Ajouter_valeur_mes_cartouches(Lang.R("Informations complémentaires - Régime de neutre"), "Str_REGIME_NEUTRE")
        Ajouter_valeur_mes_cartouches(Lang.R("Informations complémentaires - Date 1er diffusion"), "Str_Date_premiere_diffusion")
        Ajouter_valeur_mes_cartouches(Lang.R("Informations complémentaires - Date"), "Str_Date")

        Ajouter_valeur_mes_cartouches(Lang.R("Format document - Échelle"), "Str_ECHELLE")
        Ajouter_valeur_mes_cartouches(Lang.R("Format document - Format"), "Str_format")
        Ajouter_valeur_mes_cartouches(Lang.R("Format document - Longueur"), "Str_longueur")
        Ajouter_valeur_mes_cartouches(Lang.R("Format document - Largeur"), "Str_largeur")

        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - AFFAIRE"), "Str_ID_AFFAIRE")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - EMETTEUR"), "Str_ID_EMETTEUR")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - PHASE"), "Str_ID_PHASE")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - LOT"), "Str_ID_LOT")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - BAT"), "Str_ID_BAT")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - NIVEAU"), "Str_ID_NIVEAU")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - TYPE"), "Str_ID_TYPE")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - NUMERO"), "Str_ID_NUMERO")
        Ajouter_valeur_mes_cartouches(Lang.R("Identifiants Cartouche - INDICE"), "Str_ID_INDICE")

        ' The twelve revision groups, A to L, each add the same six fields: index, description,
        ' drawn by, checked by, approved by and date.
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Indice"), "Str_IND_A")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Déscription"), "Str_MODIF_A")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Dessiné par"), "Str_DESSINE_A")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Vérifié par"), "Str_VERIFIE_A")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Approuvé par"), "Str_APPROUVER_A")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision A - Date"), "Str_DATE_A")


        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Indice"), "Str_IND_B")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Déscription"), "Str_MODIF_B")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Dessiné par"), "Str_DESSINE_B")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Vérifié par"), "Str_VERIFIE_B")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Approuvé par"), "Str_APPROUVER_B")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision B - Date"), "Str_DATE_B")


        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Indice"), "Str_IND_C")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Déscription"), "Str_MODIF_C")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Dessiné par"), "Str_DESSINE_C")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Vérifié par"), "Str_VERIFIE_C")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Approuvé par"), "Str_APPROUVER_C")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision C - Date"), "Str_DATE_C")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Indice"), "Str_IND_D")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Déscription"), "Str_MODIF_D")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Dessiné par"), "Str_DESSINE_D")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Vérifié par"), "Str_VERIFIE_D")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Approuvé par"), "Str_APPROUVER_D")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision D - Date"), "Str_DATE_D")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Indice"), "Str_IND_E")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Déscription"), "Str_MODIF_E")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Dessiné par"), "Str_DESSINE_E")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Vérifié par"), "Str_VERIFIE_E")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Approuvé par"), "Str_APPROUVER_E")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision E - Date"), "Str_DATE_E")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Indice"), "Str_IND_F")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Déscription"), "Str_MODIF_F")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Dessiné par"), "Str_DESSINE_F")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Vérifié par"), "Str_VERIFIE_F")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Approuvé par"), "Str_APPROUVER_F")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision F - Date"), "Str_DATE_F")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Indice"), "Str_IND_G")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Déscription"), "Str_MODIF_G")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Dessiné par"), "Str_DESSINE_G")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Vérifié par"), "Str_VERIFIE_G")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Approuvé par"), "Str_APPROUVER_G")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision G - Date"), "Str_DATE_G")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Indice"), "Str_IND_H")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Déscription"), "Str_MODIF_H")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Dessiné par"), "Str_DESSINE_H")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Vérifié par"), "Str_VERIFIE_H")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Approuvé par"), "Str_APPROUVER_H")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision H - Date"), "Str_DATE_H")


        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Indice"), "Str_IND_I")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Déscription"), "Str_MODIF_I")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Dessiné par"), "Str_DESSINE_I")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Vérifié par"), "Str_VERIFIE_I")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Approuvé par"), "Str_APPROUVER_I")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision I - Date"), "Str_DATE_I")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Indice"), "Str_IND_J")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Déscription"), "Str_MODIF_J")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Dessiné par"), "Str_DESSINE_J")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Vérifié par"), "Str_VERIFIE_J")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Approuvé par"), "Str_APPROUVER_J")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision J - Date"), "Str_DATE_J")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Indice"), "Str_IND_K")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Déscription"), "Str_MODIF_K")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Dessiné par"), "Str_DESSINE_K")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Vérifié par"), "Str_VERIFIE_K")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Approuvé par"), "Str_APPROUVER_K")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision K - Date"), "Str_DATE_K")

        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Indice"), "Str_IND_L")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Déscription"), "Str_MODIF_L")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Dessiné par"), "Str_DESSINE_L")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Vérifié par"), "Str_VERIFIE_L")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Approuvé par"), "Str_APPROUVER_L")
        Ajouter_valeur_mes_cartouches(Lang.R("Indice de révision L - Date"), "Str_DATE_L")


        'Charegre des paramétres du DWG et des cartouches et nombre de folio par cartouche
        Dim res_class_param As New Class_Parametre_outils_Dossier
        ' Saved settings are loaded into the grid only after all the fixed rows exist. The same
        ' three controls are later given to Sauvegarder_Parametres_Dossier_DWG.
        res_class_param.Charger_Parametres_Dossier_DWG(DataGridView_mes_cartouches, NumericUpDown_Option_pourcentage, RichTextBox_Liste_bloc)
        'Colorier les bloc dans le treeView de réfénrence
        res_class_param.Colorier_TreeView_Depuis_DataGrid(TreeView_Blocs, DataGridView_mes_cartouches)
        'mettre à jour la variable %
        Int_pourcentage_presentation = Convert.ToInt32(NumericUpDown_Option_pourcentage.Value)

    End Function

    ''' <summary>
    ''' Adds one row: the label in Column_Valeurs_DRANERO and the variable name in
    ''' Column_Correspondance_Variables.
    ''' </summary>
    Private Sub Ajouter_valeur_mes_cartouches(ByRef Str_valeur As String, Str_correspondance_variable_DRANERO As String)
        ' Rows.Add returns the index of the new row, and both cells of that row are then filled by
        ' index.
        Dim mon_index = DataGridView_mes_cartouches.Rows.Add()
        DataGridView_mes_cartouches.Item(Column_Valeurs_DRANERO.Index, mon_index).Value = Str_valeur
        DataGridView_mes_cartouches.Item(Column_Correspondance_Variables.Index, mon_index).Value = Str_correspondance_variable_DRANERO

    End Sub

    ''' <summary>
    ''' Accepts any drag that carries text, whatever the pointer position. DragOver then narrows
    ''' this by position.
    ''' </summary>
    Private Sub DataGridView_mes_cartouches_DragEnter(sender As Object,
                                                  e As DragEventArgs) _
    Handles DataGridView_mes_cartouches.DragEnter

        ' ✅ accepter tout ce qui contient du texte
        If e.Data.GetDataPresent(DataFormats.Text) OrElse
       e.Data.GetDataPresent(GetType(String)) Then

            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub


    ''' <summary>
    ''' Runs on each pointer move. The copy cursor appears only over a cell of Column_Vos_attributs,
    ''' and headers, empty space and other columns show no-drop.
    ''' </summary>
    Private Sub DataGridView_mes_cartouches_DragOver(sender As Object, e As DragEventArgs) Handles DataGridView_mes_cartouches.DragOver
        Dim grid = DataGridView_mes_cartouches
        ' The drag coordinates are in screen space and must be converted to grid client space
        ' before HitTest.
        Dim pt = grid.PointToClient(New Point(e.X, e.Y))
        Dim hit = grid.HitTest(pt.X, pt.Y)

        Dim valid = (hit.Type = DataGridViewHitTestType.Cell AndAlso
                 grid.Columns.Contains("Column_Vos_attributs") AndAlso
                 hit.ColumnIndex = grid.Columns("Column_Vos_attributs").Index)

        e.Effect = If(valid, DragDropEffects.Copy, DragDropEffects.None)
    End Sub


    ''' <summary>
    ''' Repeats the position checks from DragOver, because the drop can land somewhere DragOver did
    ''' not validate.
    ''' </summary>
    Private Sub DataGridView_mes_cartouches_DragDrop(sender As Object,
                                                 e As DragEventArgs) _
    Handles DataGridView_mes_cartouches.DragDrop
        Dim grid = DataGridView_mes_cartouches

        ' on garantit la colonne
        If Not grid.Columns.Contains("Column_Vos_attributs") Then Exit Sub

        Dim pt = grid.PointToClient(New Point(e.X, e.Y))
        Dim hit = grid.HitTest(pt.X, pt.Y)

        If hit.Type <> DataGridViewHitTestType.Cell Then Exit Sub

        Dim colVos = grid.Columns("Column_Vos_attributs").Index
        If hit.ColumnIndex <> colVos Then Exit Sub
        ' Even a cell hit is bounds-checked against the row count before it is used as an index.
        If hit.RowIndex < 0 OrElse hit.RowIndex >= grid.Rows.Count Then Exit Sub

        ' lecture du texte glissé
        Dim draggedText = TryCast(e.Data.GetData(DataFormats.Text), String)
        If String.IsNullOrWhiteSpace(draggedText) Then Exit Sub

        ' parse "[Parent] - [Enfant]"
        If draggedText.Contains("] - [") Then
            ' Split on "] - [" must give exactly two parts. "[CARTOUCHE] - [TITRE]" gives
            ' "[CARTOUCHE" and "TITRE]". A name that itself contains "] - [" gives more parts, and
            ' the drop is ignored.
            Dim segments = draggedText.Split(New String() {"] - ["}, StringSplitOptions.None)
            If segments.Length = 2 Then
                ' Trim removes every leading and trailing bracket of the given kind, then any
                ' outer spaces, so "[CARTOUCHE" becomes "CARTOUCHE".
                Dim parent As String = segments(0).Trim("["c).Trim()
                Dim enfant As String = segments(1).Trim("]"c).Trim()

                ' 1) ajoute le parent si manquant (logique existante)
                Dim contenu = RichTextBox_Liste_bloc.Lines
                ' The match is exact and case-sensitive against each trimmed line, so "Cartouche"
                ' and "CARTOUCHE" are different blocks.
                If Not contenu.Any(Function(l) l.Trim = parent) Then
                    ' A line break is added only when the box already has text, so the list never
                    ' starts with an empty line.
                    RichTextBox_Liste_bloc.AppendText(If(RichTextBox_Liste_bloc.TextLength > 0, vbCrLf, "") & parent)
                End If

                ' ✅ ajoute sans doublon dans la cellule
                Dim classeparam As New Class_Parametre_outils_Dossier
                ' The dropped attribute goes into the row under the pointer, in the attribute
                ' column checked above.
                classeparam.AppendUniqueValueToCell(grid, hit.RowIndex, colVos, enfant)

                ' 2) refresh du treeview
                classeparam.Colorier_TreeView_Depuis_DataGrid(TreeView_Blocs, DataGridView_mes_cartouches)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Starts a drag only for child nodes. A root block node has no parent and cannot be dragged.
    ''' The text built here is the exact "[parent] - [child]" form the grid's DragDrop parses. A
    ''' block "CARTOUCHE_A3" with the attribute "NUM" gives "[CARTOUCHE_A3] - [NUM]".
    ''' </summary>
    Private Sub TreeView_Blocs_ItemDrag(sender As Object, e As ItemDragEventArgs) Handles TreeView_Blocs.ItemDrag
        Dim node = TryCast(e.Item, TreeNode)
        If node Is Nothing Then Exit Sub
        If node.Parent Is Nothing Then Exit Sub


        Dim parentName = node.Parent.Text
        Dim childName = node.Text
        Dim dragText = $"[{parentName}] - [{childName}]"

        ' ✅ DoDragDrop classique WinForms
        DoDragDrop(dragText, DragDropEffects.Copy)
    End Sub


    ''' <summary>
    ''' Saves the grid, the percentage and the block list, the same three controls that
    ''' Charger_Parametres_Dossier_DWG fills.
    ''' </summary>
    Private Sub ToolStripButton_save_fichier_IA_Click(sender As Object, e As EventArgs) Handles ToolStripButton_save_fichier_IA.Click
        Dim res As New Class_Parametre_outils_Dossier()
        res.Sauvegarder_Parametres_Dossier_DWG(DataGridView_mes_cartouches, NumericUpDown_Option_pourcentage, RichTextBox_Liste_bloc)
    End Sub


    Private Sub TreeView_Blocs_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles TreeView_Blocs.AfterSelect

    End Sub

    Private Sub DataGridView_mes_cartouches_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_mes_cartouches.CellContentClick

    End Sub

    ''' <summary>
    ''' Clearing the search text raises TextChanged, and an empty query matches every row. The loop
    ''' then shows every row again as well.
    ''' </summary>
    Private Sub ToolStripButton_Annuler_recherche_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Annuler_recherche.Click
        ToolStripTextBox_rechercher_Paramétre.Text = ""
        For i As Integer = 0 To (DataGridView_mes_cartouches.Rows.Count() - 1)
            DataGridView_mes_cartouches.Rows(i).Visible = True
        Next
    End Sub

    ''' <summary>
    ''' Hides each row whose label plus attribute text does not contain the query, comparing both in
    ''' upper case with spaces removed. The query "nom du" becomes "NOMDU" and matches "Document -
    ''' Nom du folio", which becomes "DOCUMENT-NOMDUFOLIO".
    ''' </summary>
    Private Sub ToolStripTextBox_rechercher_Paramétre_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBox_rechercher_Paramétre.TextChanged
        Dim mytext As String = ToolStripTextBox_rechercher_Paramétre.Text
        ' In VB, comparing a string with Nothing is also true for an empty string, and both cases
        ' leave mytext as "".
        If mytext = Nothing Then
            mytext = ""
        End If
        mytext = mytext.ToUpper

        mytext = mytext.Replace(" ", "")

        For i As Integer = 0 To (DataGridView_mes_cartouches.Rows.Count() - 1)

            ' Chercher dans les valeurs et dans les attributs
            Dim mon_contenu_ligne As String = DataGridView_mes_cartouches.Item(Column_Valeurs_DRANERO.Index, i).Value & DataGridView_mes_cartouches.Item(Column_Vos_attributs.Index, i).Value
            If mon_contenu_ligne = Nothing Then
                mon_contenu_ligne = ""
            End If
            mon_contenu_ligne = mon_contenu_ligne.ToUpper

            mon_contenu_ligne = mon_contenu_ligne.Replace(" ", "")

            If mon_contenu_ligne.Contains(mytext) Then
                DataGridView_mes_cartouches.Rows(i).Visible = True
            Else

                DataGridView_mes_cartouches.Rows(i).Visible = False
            End If
        Next


    End Sub
End Class
