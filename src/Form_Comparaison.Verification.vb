' Compares two grids of drawing attributes row by row and colours each cell and a status column by
' the result, then keeps that comparison current as the second grid is edited.
' Vérifier_Deux_datagridview pairs rows by a normalised reference value, compares the attribute
' columns listed in the mapping grid DataGridView_correspondance, and marks differences, matches
' and unpaired rows; Mise_en_form_texte_pour_verif supplies the normalisation. The edit, keyboard
' and toolbar handlers change the second grid and then rerun the comparison, either for the whole
' grid or for one row. Two shared flags control the order: bool_annuler_verification makes the
' comparison return at once during bulk changes, and Bool_en_cours_d_importation makes the
' value-changed handler ignore the edits the comparison makes itself.
Partial Public Class Form_Comparaison
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results are shown by colour: LightSalmon plus "Erreur" for a differing value, LightGreen
    ''' plus "Ok" for an equal one, and LightYellow plus "Introuvable" for a row whose reference has
    ''' no partner. An int_row_index_maj of -1 rechecks every row; any other value rechecks only
    ''' that DWG1 row, although DWG2 is still searched in full.
    ''' Str_nom_colonne_correspondance_DWG1/2 name the columns of DataGridView_correspondance that
    ''' hold each grid's column names.
    ''' </summary>
    Public Sub Vérifier_Deux_datagridview(ByRef Mydatagridview_DWG1 As DataGridView,
                                           ByRef Mydatagridview_DWG2 As DataGridView,
                                           STR_REPERE_DWG1 As String,
                                           STR_REPERE_DWG2 As String,
                                           int_row_index_maj As Integer,
                                           Str_nom_colonne_correspondance_DWG1 As String,
                                           Str_nom_colonne_correspondance_DWG2 As String)
        'NOMENLATURE
        '//ME = mise en form
        If bool_annuler_verification Then Exit Sub


        ' A caller about to change many cells sets bool_annuler_verification so that each change
        ' does not start a comparison, then calls this method once after clearing it. With On
        ' Error Resume Next, a failing statement such as a lookup of an absent column is skipped,
        ' so execution still reaches the end where Bool_en_cours_d_importation is cleared.
        On Error Resume Next

        'si les paramètres ne sont pas valides
        If Analyser_Paramatres_comparaison() = False Then Exit Sub

        ' While this is True, DataGridView_Verifications_CellValueChanged exits at once, so the
        ' status texts written below do not re-enter this method through the value-changed event.
        ' The early exits above leave the flag unchanged.
        Bool_en_cours_d_importation = True

        '-------------------------------------------------------------------------
        'Copier les valeurs dans une variable local car elle sont modifié pendant
        'la vérification des valeurs
        '-------------------------------------------------------------------------

        Dim Str_Handle_REPER_DWG1 As String = STR_REPERE_DWG1
        Dim Str_Handle_REPER_DWG2 As String = STR_REPERE_DWG2

        'verifie si les cellule sur la meme ligne et differente 
        If int_row_index_maj <> -1 Then
            ' VB reads this as (DWG1 reference = DWG2 reference) = False, so the test is true when
            ' the two reference cells at the same row index differ. Single-row mode is kept only
            ' when both grids hold the same reference at that index; for example, row 3 holding
            ' "P12" in DWG1 and "P13" in DWG2 falls back to -1 and a full recheck.
            If Mydatagridview_DWG1(Str_Handle_REPER_DWG1, int_row_index_maj).Value = Mydatagridview_DWG2(Str_Handle_REPER_DWG2, int_row_index_maj).Value = False Then

                int_row_index_maj = -1

            End If
        End If

        '-------------------------------------------------------------------------
        'remet touce les cellules en couleur normal

        If int_row_index_maj = -1 Then

            ' Full reset: in editable rows, every non-DRANERO cell that already has a back colour
            ' goes back to white. Cells with no colour set (Nothing, that is Color.Empty) are left
            ' alone and keep the grid's default style.
            For row = 0 To Mydatagridview_DWG1.RowCount - 1
                'saute les ligne en lecture seule
                If Mydatagridview_DWG1.Rows(row).ReadOnly Then
                    Continue For
                End If
                For col = 0 To Mydatagridview_DWG1.ColumnCount - 1
                    ' Columns whose name contains "DRANERO", such as DRANERO-HANDLE or
                    ' DRANERO-VERIFICATIONS, are left out of all attribute colouring; the status
                    ' column is coloured separately below.
                    If Mydatagridview_DWG1.Columns(col).Name.Contains("DRANERO") Then
                        'neant
                    Else
                        If Mydatagridview_DWG1(col, row).Style.BackColor = Nothing Then
                        Else
                            Mydatagridview_DWG1(col, row).Style.BackColor = Color.White
                        End If


                    End If
                Next
            Next
            ' Same reset for the second grid, also skipping read-only rows.
            For row = 0 To Mydatagridview_DWG2.RowCount - 1
                'saute les ligne en lecture seule
                If Mydatagridview_DWG2.Rows(row).ReadOnly Then
                    Continue For
                End If

                For col = 0 To Mydatagridview_DWG2.ColumnCount - 1
                    If Mydatagridview_DWG2.Columns(col).Name.Contains("DRANERO") Then
                        'neant
                    Else
                        If Mydatagridview_DWG2(col, row).Style.BackColor = Nothing Then
                        Else
                            Mydatagridview_DWG2(col, row).Style.BackColor = Color.White
                        End If


                    End If
                Next
            Next


            ' The status column is created in both grids through Class_DRANERO_Teigha before any
            ' row writes to it, because every lookup of "DRANERO-VERIFICATIONS" below depends on
            ' it. DisplayIndex is zero-based, so 2 shows it after the first two displayed columns.
            Using My_Class_DRANERO_Teigha As New Class_DRANERO_Teigha

                My_Class_DRANERO_Teigha.Ajouter_colonne_datagridview(Mydatagridview_DWG1, "DRANERO-VERIFICATIONS", True, True)

                My_Class_DRANERO_Teigha.Ajouter_colonne_datagridview(Mydatagridview_DWG2, "DRANERO-VERIFICATIONS", True, True)

                'Deplace la colonne en deuxieme position
                Mydatagridview_DWG1.Columns("DRANERO-VERIFICATIONS").DisplayIndex = 2
                Mydatagridview_DWG2.Columns("DRANERO-VERIFICATIONS").DisplayIndex = 2


            End Using


            ' Clears the status text and colour of every editable row, so stale results from an
            ' earlier pass do not remain. An empty string is also the state that the match branch
            ' tests for before writing "Ok".
            For row = 0 To Mydatagridview_DWG1.Rows.Count - 1
                'saute les ligne en lecture seule
                If Mydatagridview_DWG1.Rows(row).ReadOnly Then
                    Continue For
                End If

                Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Value = ""

                Mydatagridview_DWG1("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.White

            Next

            ' Same clearing for the second grid's status column.
            For row = 0 To Mydatagridview_DWG2.Rows.Count - 1
                'saute les ligne en lecture seule
                If Mydatagridview_DWG2.Rows(row).ReadOnly Then
                    Continue For
                End If
                Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", row).Value = ""

                Mydatagridview_DWG2("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.White

            Next
        Else
            'remet la ligne en couleur normal
            For col = 0 To Mydatagridview_DWG1.ColumnCount - 1
                ' Single-row reset: only row int_row_index_maj in each grid is whitened. Unlike
                ' the full reset, it also leaves read-only columns untouched.
                If Mydatagridview_DWG1.Columns(col).Name.Contains("DRANERO") Then
                    'neant
                Else

                    If Mydatagridview_DWG1.Columns(col).ReadOnly Then
                    Else
                        If Mydatagridview_DWG1.Rows(int_row_index_maj).ReadOnly Then
                        Else
                            If Mydatagridview_DWG1(col, int_row_index_maj).Style.BackColor = Nothing Then
                            Else
                                Mydatagridview_DWG1(col, int_row_index_maj).Style.BackColor = Color.White
                            End If


                        End If

                    End If
                End If
            Next
            For col = 0 To Mydatagridview_DWG2.ColumnCount - 1
                If Mydatagridview_DWG2.Columns(col).Name.Contains("DRANERO") Then
                    'neant
                Else
                    If Mydatagridview_DWG2.Columns(col).ReadOnly Then
                    Else
                        If Mydatagridview_DWG2.Rows(int_row_index_maj).ReadOnly Then
                        Else
                            If Mydatagridview_DWG2(col, int_row_index_maj).Style.BackColor = Nothing Then
                            Else
                                Mydatagridview_DWG2(col, int_row_index_maj).Style.BackColor = Color.White
                            End If


                        End If

                    End If
                End If
            Next

            'efface la vérification de la ligne dans les deux DWG
            If Mydatagridview_DWG1.Rows(int_row_index_maj).ReadOnly Then
            Else
                ' The status of the edited row is cleared in both grids, so the pass below
                ' rebuilds it from scratch for that row only.
                Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", int_row_index_maj).Value = ""

                Mydatagridview_DWG1("DRANERO-VERIFICATIONS", int_row_index_maj).Style.BackColor = Color.White

            End If
            If Mydatagridview_DWG2.Rows(int_row_index_maj).ReadOnly Then
            Else

                Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", int_row_index_maj).Value = ""
                Mydatagridview_DWG2("DRANERO-VERIFICATIONS", int_row_index_maj).Style.BackColor = Color.White

            End If

        End If


        '-------------------------------------------------------------------------
        Dim Str_cellule_repere_bd1 As String

        ' Main pass from the DWG1 side. In single-row mode the condition keeps only
        ' int_row_index_maj; otherwise it keeps every row. Read-only rows are skipped and keep
        ' their previous colours.
        For row = 0 To Mydatagridview_DWG1.Rows.Count - 1
            'saute les ligne en lecture seule
            If row = int_row_index_maj Or int_row_index_maj = -1 Then
                If Mydatagridview_DWG1.Rows(row).ReadOnly Then
                Else

                    'recuper le repere
                    Str_cellule_repere_bd1 = Mydatagridview_DWG1.Item(Str_Handle_REPER_DWG1, row).Value

                    ' The reference is normalised with the same options as the attribute values,
                    ' so "p 12" and "P12" pair up when the space and case options are on.
                    Str_cellule_repere_bd1 = Mise_en_form_texte_pour_verif(Str_cellule_repere_bd1)


                    Dim Str_Handle_bd1 As String = Mydatagridview_DWG1.Item("DRANERO-HANDLE", row).Value

                    ' An empty reference, including a cell with no value (which normalises to ""),
                    ' pairs with nothing and gets no status text; such rows may still be painted
                    ' by the final block-name pass.
                    If Str_cellule_repere_bd1 <> "" Then

                        Dim bool_bd1_trouv As Boolean = False

                        ' Every DWG2 row is scanned, without stopping at the first match. A
                        ' reference that appears twice in DWG2 is therefore compared against each
                        ' copy, and the DWG1 status reflects all of them.
                        For ROW_bd2 = 0 To Mydatagridview_DWG2.Rows.Count - 1

                            Dim str_cellule_bd2 As String = Mydatagridview_DWG2.Item(Str_Handle_REPER_DWG2, ROW_bd2).Value
                            str_cellule_bd2 = Mise_en_form_texte_pour_verif(str_cellule_bd2)

                            Dim Utiliser_la_cellule As Boolean = False

                            If Str_cellule_repere_bd1 = str_cellule_bd2 Then
                                Utiliser_la_cellule = True
                            End If

                            If Utiliser_la_cellule = True Then

                                ' Reports the reference being checked through
                                ' Form_Plugins_CAD_V2's information text, in black.
                                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Vérification ") & Str_cellule_repere_bd1, Form_Plugins_CAD_V2.Type_Couleur_texte.Noir)

                                '----------------------------------------------------------------------------------
                                ' Verifier si les attributs sont Correctes
                                '----------------------------------------------------------------------------------

                                For row_datagridview_correspondance = 0 To DataGridView_correspondance.Rows.Count - 1

                                    'Récupére les nom de colonne 
                                    Dim Str_nom_colonne_dwg1 As String = DataGridView_correspondance.Item(Str_nom_colonne_correspondance_DWG1, row_datagridview_correspondance).Value
                                    ' Each row of DataGridView_correspondance maps one DWG1 column
                                    ' name to one DWG2 column name; every caller in this class
                                    ' passes "Column_attributs_DWG1" and "Column_attributs_DWG2".
                                    ' A mapping cell coloured red on either side marks the pair as
                                    ' ignored, and the pair is skipped.
                                    Dim Str_nom_colonne_dwg2 As String = DataGridView_correspondance.Item(Str_nom_colonne_correspondance_DWG2, row_datagridview_correspondance).Value

                                    'si la colonne n'est pas une colonne ignore

                                    If DataGridView_correspondance.Item(Str_nom_colonne_correspondance_DWG1, row_datagridview_correspondance).Style.BackColor = Color.Red Then
                                        Continue For
                                    End If

                                    If DataGridView_correspondance.Item(Str_nom_colonne_correspondance_DWG2, row_datagridview_correspondance).Style.BackColor = Color.Red Then
                                        Continue For
                                    End If

                                    ' A blank name on either side means the attribute has no
                                    ' counterpart. The pair is skipped, and its cells keep the
                                    ' colour left by the reset.
                                    If Str_nom_colonne_dwg1 = "" Then
                                        Continue For
                                    End If
                                    If Str_nom_colonne_dwg2 = "" Then
                                        Continue For
                                    End If
                                    '----------------------------------------------------------------------------------
                                    'Récupéder les content de bd1 et bd2 a vérifier

                                    Dim STR_contenue_de_BD1_a_verifier As String
                                    Dim STR_contenue_de_BD2_a_verifier As String

                                    ' The DWG1 value comes from the current DWG1 row and the DWG2
                                    ' value from the matched DWG2 row. The two row indexes can
                                    ' differ, because nothing ties the two grids' row order.
                                    STR_contenue_de_BD1_a_verifier = Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).Value
                                    STR_contenue_de_BD2_a_verifier = Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).Value

                                    '----------------------------------------------------------------------------------

                                    STR_contenue_de_BD1_a_verifier = Mise_en_form_texte_pour_verif(STR_contenue_de_BD1_a_verifier)
                                    ' Both values go through the same normalisation; with every
                                    ' option on, "1,5 mm" and "15MM" both become "15MM" and
                                    ' compare equal.
                                    STR_contenue_de_BD2_a_verifier = Mise_en_form_texte_pour_verif(STR_contenue_de_BD2_a_verifier)

                                    '----------------------------------------------------------------------------------
                                    'Verifie si les deux valeurs sont differentes
                                    '----------------------------------------------------------------------------------

                                    If STR_contenue_de_BD1_a_verifier <> STR_contenue_de_BD2_a_verifier Then


                                        ' On a mismatch, both cells turn LightSalmon;
                                        ' Importer_ensemble_erreur later looks for this exact
                                        ' colour to pick the cells to transfer.
                                        Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).Style.BackColor = Color.LightSalmon
                                        Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).Style.BackColor = Color.LightSalmon

                                        ' Each tooltip shows the DWG1 reference followed by the
                                        ' raw, not normalised, value held by the other grid.
                                        Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).ToolTipText = Lang.R("Valeur de l'autre fichier ") & vbNewLine & Mydatagridview_DWG1.Item(Str_Handle_REPER_DWG1, row).Value & vbNewLine & Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).Value
                                        Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).ToolTipText = Lang.R("Valeur de l'autre fichier ") & vbNewLine & Mydatagridview_DWG1.Item(Str_Handle_REPER_DWG1, row).Value & vbNewLine & Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).Value


                                        ' "Erreur" is written unconditionally and overwrites an
                                        ' earlier "Ok" for the same row.
                                        Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Value = Lang.R("Erreur")

                                        Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", ROW_bd2).Value = Lang.R("Erreur")

                                        Mydatagridview_DWG1("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.LightSalmon
                                        Mydatagridview_DWG2("DRANERO-VERIFICATIONS", ROW_bd2).Style.BackColor = Color.LightSalmon
                                    Else
                                        '----------------------------------------------------------------------------------
                                        'Si la donner et présente et identique 
                                        '----------------------------------------------------------------------------------
                                        Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).Style.BackColor = Color.LightGreen

                                        Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).Style.BackColor = Color.LightGreen

                                        Mydatagridview_DWG1.Item(Str_nom_colonne_dwg1, row).ToolTipText = Lang.R("Valeur présente et identique")
                                        Mydatagridview_DWG2.Item(Str_nom_colonne_dwg2, ROW_bd2).ToolTipText = Lang.R("Valeur présente et identique")

                                        ' "Ok" is written only while the status is still empty, so
                                        ' it never replaces "Erreur". If attribute A is equal and
                                        ' B differs, the status goes "Ok" then "Erreur"; if B is
                                        ' checked first, it is "Erreur" and A leaves it. Either
                                        ' way the row ends as "Erreur".
                                        If Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Value = "" Then
                                            Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.LightGreen

                                            Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Value = "Ok"

                                        End If
                                        If Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", ROW_bd2).Value = "" Then
                                            Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", ROW_bd2).Style.BackColor = Color.LightGreen
                                            Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", ROW_bd2).Value = "Ok"

                                        End If
                                    End If

                                Next
                                ' Any DWG2 row with the same reference marks the DWG1 row as
                                ' found, even when the mapping gives no comparable columns; in
                                ' that case the status stays empty.
                                bool_bd1_trouv = True

                            End If

                        Next

                        ' When no DWG2 row shares the reference, the status becomes "Introuvable"
                        ' and every non-DRANERO cell of the row turns LightYellow, replacing the
                        ' white left by the reset.
                        If bool_bd1_trouv Then
                        Else
                            Dim bool_valeur_absente_bd2 As Boolean
                            bool_valeur_absente_bd2 = True

                            If bool_valeur_absente_bd2 Then

                                'la référence n'est pas dans les Deux DWG
                                Mydatagridview_DWG1.Item("DRANERO-VERIFICATIONS", row).Value = Lang.R("Introuvable")
                                Mydatagridview_DWG1("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.LightYellow


                                For col = 0 To Mydatagridview_DWG1.Columns.Count - 1
                                    If Mydatagridview_DWG1.Columns(col).Name.Contains("DRANERO") Then
                                        'neant
                                    Else
                                        Mydatagridview_DWG1(col, row).Style.BackColor = Color.LightYellow
                                    End If
                                Next

                            End If

                        End If


                    End If
                End If

            End If
        Next
        '-------------------------------------------------------------------------
        ' verifier si la valeur dans DWG 2 et absente
        For row = 0 To Mydatagridview_DWG2.Rows.Count - 1
            'saute les ligne en lecture seule
            If Mydatagridview_DWG2.Rows(row).ReadOnly Then
                Continue For
            End If
            ' Second pass from the DWG2 side. It runs over every editable DWG2 row in both modes
            ' and only tests whether the reference exists in DWG1; attribute comparison has
            ' already been done from the DWG1 side.
            Dim Str_cellule_repere_bd2 As String
            'verifie si la référence et dans les Deux DWG

            'recuper le repere
            Str_cellule_repere_bd2 = Mydatagridview_DWG2.Item(Str_Handle_REPER_DWG2, row).Value

            Str_cellule_repere_bd2 = Mise_en_form_texte_pour_verif(Str_cellule_repere_bd2)

            'recuper le Handle
            Dim Str_cellule_Handle_bd2 As String
            Str_cellule_Handle_bd2 = Mydatagridview_DWG2.Item("DRANERO-HANDLE", row).Value

            If Str_cellule_repere_bd2 <> "" Then
                Dim Var_verifier_si_1_ligne_bd2_est_trouver As Boolean = False

                ' The DWG1 scan stops at the first equal normalised reference and includes
                ' read-only DWG1 rows, which the first pass skipped. A DWG2 row whose only partner
                ' is read-only is therefore not marked "Introuvable", and its cells keep their
                ' reset colour.
                For ligne_bd1 = 0 To Mydatagridview_DWG1.Rows.Count - 1
                    Dim str_cellule_bd1 As String = Mydatagridview_DWG1.Item(Str_Handle_REPER_DWG1, ligne_bd1).Value

                    str_cellule_bd1 = Mise_en_form_texte_pour_verif(str_cellule_bd1)

                    If str_cellule_bd1 = Str_cellule_repere_bd2 Then
                        Var_verifier_si_1_ligne_bd2_est_trouver = True
                        Exit For
                    End If



                Next

                ' No DWG1 row shares this reference, so the DWG2 row gets "Introuvable" and
                ' LightYellow in the same way as on the DWG1 side.
                If Var_verifier_si_1_ligne_bd2_est_trouver = False Then

                    'la référence n'est pas dans les Deux DWG
                    Mydatagridview_DWG2.Item("DRANERO-VERIFICATIONS", row).Value = Lang.R("Introuvable")

                    Mydatagridview_DWG2("DRANERO-VERIFICATIONS", row).Style.BackColor = Color.LightYellow

                    For col2 = 0 To Mydatagridview_DWG2.Columns.Count - 1
                        If Mydatagridview_DWG2.Columns(col2).Name.Contains("DRANERO") Then
                            'neant
                        Else
                            Mydatagridview_DWG2(col2, row).Style.BackColor = Color.LightYellow
                        End If
                    Next

                End If

            End If

        Next


        '__________________________________________________________________________
        'bd1
        Using My_class_Outils As New Class_Outils
            ' Final pass for rows without a reference value. It uses the form field
            ' STR_VAR_Name_Colonne_REPERE_DWG1 rather than the parameter, runs only if that column
            ' exists, and does not skip read-only rows. A row with no reference but a block name
            ' that is neither Nothing nor "" has its non-DRANERO cells painted LightYellow; no
            ' status text is set.
            If My_class_Outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG1, STR_VAR_Name_Colonne_REPERE_DWG1) = True Then
                For row = 0 To Mydatagridview_DWG1.Rows.Count - 1

                    If Mydatagridview_DWG1.Item(STR_VAR_Name_Colonne_REPERE_DWG1, row).Value = Nothing Then

                        If Mydatagridview_DWG1.Item("DRANERO-NAME_BLOC", row).Value = Nothing Then
                        Else
                            If Mydatagridview_DWG1.Item("DRANERO-NAME_BLOC", row).Value = "" Then
                            Else
                                For c = 0 To Mydatagridview_DWG1.Columns.Count - 1

                                    If Mydatagridview_DWG1.Columns(c).Name.Contains("DRANERO") Then
                                        'neant
                                    Else
                                        Mydatagridview_DWG1.Item(c, row).Style.BackColor = Color.LightYellow

                                    End If

                                Next


                            End If


                        End If

                    End If

                Next

            End If
        End Using
        '__________________________________________________________________________
        'bd2
        Using My_class_Outils As New Class_Outils
            ' Same final pass for the second grid, using STR_VAR_Name_Colonne_REPERE_DWG2.
            If My_class_Outils.Verifier_si_colonne_present_dans_le_datagridview(Mydatagridview_DWG2, STR_VAR_Name_Colonne_REPERE_DWG2) = True Then
                For row = 0 To Mydatagridview_DWG2.Rows.Count - 1

                    If Mydatagridview_DWG2.Item(STR_VAR_Name_Colonne_REPERE_DWG2, row).Value = Nothing Then

                        If Mydatagridview_DWG2.Item("DRANERO-NAME_BLOC", row).Value = Nothing Then
                        Else
                            If Mydatagridview_DWG2.Item("DRANERO-NAME_BLOC", row).Value = "" Then
                            Else
                                For c = 0 To Mydatagridview_DWG2.Columns.Count - 1
                                    If Mydatagridview_DWG2.Columns(c).Name.Contains("DRANERO") Then
                                        'neant
                                    Else
                                        Mydatagridview_DWG2.Item(c, row).Style.BackColor = Color.LightYellow

                                    End If

                                Next


                            End If


                        End If

                    End If

                Next

            End If
        End Using
        ' The flag is cleared last, so every edit made above stays invisible to the value-changed
        ' handler.
        Bool_en_cours_d_importation = False
    End Sub
    ''' <summary>
    ''' Normalises text before comparison. Nothing gives "". Otherwise each enabled option is
    ''' applied in order: Bool_VAR_VERIFICATION_espaces removes spaces,
    ''' Bool_VAR_VERIFICATION_MINUSCULE converts to upper case so case is ignored, and
    ''' Bool_VAR_VERIFICATION_VIRGULE removes dots and commas. With all three on, " Ab 1.5" and
    ''' "ab1,5" both give "AB15". Only the space character is removed; tabs remain.
    ''' </summary>
    Private Function Mise_en_form_texte_pour_verif(Str_Texte As String) As String
        'NOMENCLATURE
        '//ME = mise en form
        Dim Str_Texte_ME As String = ""
        ' In VB, a String compared with = Nothing is also true for "", so empty input takes this
        ' branch and ends at the final Return "".
        If Str_Texte = Nothing Then


        Else
            Str_Texte_ME = Str_Texte

            If Bool_VAR_VERIFICATION_espaces Then
                Str_Texte_ME = Str_Texte_ME.Replace(" ", "")
            End If
            If Bool_VAR_VERIFICATION_MINUSCULE Then
                Str_Texte_ME = Str_Texte_ME.ToUpper
            End If

            If Bool_VAR_VERIFICATION_VIRGULE Then
                Str_Texte_ME = Str_Texte_ME.Replace(".", "")
                Str_Texte_ME = Str_Texte_ME.Replace(",", "")
            End If
            Return Str_Texte_ME

        End If

        Return ""
    End Function

    ''' <summary>
    ''' Copy buffer shared by the Ctrl+C, Ctrl+V and Ctrl+X handling; it is passed to Class_Outils
    ''' together with nbre_de_copie_BD1.
    ''' </summary>
    Dim liste_copier_BD1 As Object

    Private Sub DataGridView_Verifications_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DWG2.CellContentClick
    End Sub

    ''' <summary>
    ''' Runs for every value change in DWG2. First it writes through to the drawing for rows tagged
    ''' "DWG 1", then it rechecks. bool_modification_fichier_dwg_en_cours stays True around both
    ''' steps.
    ''' </summary>
    Private Sub DataGridView_Verifications_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView_DWG2.CellValueChanged
        ' Values written by Vérifier_Deux_datagridview itself, such as status texts, raise this
        ' event too; without this exit, each of them would start another comparison.
        If Bool_en_cours_d_importation Then
            Exit Sub

        End If


        bool_modification_fichier_dwg_en_cours = True
        ' Only rows tagged "DWG 1" in "DRANERO-DWG" are written through, using the value saved in
        ' str_BD1_value_save_temp and the drawing in DWG_TEMP.
        If DataGridView_DWG2.Item("DRANERO-DWG", e.RowIndex).Value = "DWG 1" Then

            'sauvegarde l'ancienne valeur
            'verifier si c'est un ajout

            Using Class_Datagridview_DWG As New Class_Datagridview_DWG
                ' str_BD1_value_save_temp holds the value from before the edit. It is saved by
                ' DataGridView_DWG2_CellValidating, which runs before the new value is committed.
                Class_Datagridview_DWG.DataGridView_CellValueChanged(DataGridView_DWG2, str_BD1_value_save_temp, DWG_TEMP, e.RowIndex, e.ColumnIndex)


            End Using


        End If
        ' The recheck runs only when DWG_TEMP is set and has a filename; otherwise the handler
        ' ends after the write-through.
        If DWG_TEMP = Nothing Then
        Else
            If DWG_TEMP.Filename <> "" Then

                ' A change in a reference column can alter which rows pair up. The reference data
                ' is therefore refreshed through Maj_datagridview_repere_unique, and the whole
                ' comparison reruns.
                If Vérifier_si_colonne_repere(DataGridView_DWG2.Columns(e.ColumnIndex).Name) Then
                    Maj_datagridview_repere_unique(DataGridView_DWG2, DataGridView_correspondance, STR_VAR_Name_Colonne_REPERE_DWG2)

                    Vérifier_Deux_datagridview(DataGridView_DWG1,
                                           DataGridView_DWG2,
                                   STR_VAR_Name_Colonne_REPERE_DWG1,
                                   STR_VAR_Name_Colonne_REPERE_DWG2,
                                   -1,
                                   "Column_attributs_DWG1",
                                   "Column_attributs_DWG2")


                Else

                    Dim Cell_repere_dwg2 As String = DataGridView_DWG2.Item(STR_VAR_Name_Colonne_REPERE_DWG2, e.RowIndex).Value

                    ' Any other column needs only the edited row rechecked.
                    ' Vérifier_Deux_datagridview still falls back to a full pass when the two
                    ' grids hold different references at e.RowIndex.
                    Vérifier_Deux_datagridview(DataGridView_DWG1,
                                               DataGridView_DWG2,
                                       STR_VAR_Name_Colonne_REPERE_DWG1,
                                       STR_VAR_Name_Colonne_REPERE_DWG2,
                                        e.RowIndex,
                                        "Column_attributs_DWG1",
                                        "Column_attributs_DWG2")
                End If

            End If
        End If
        bool_modification_fichier_dwg_en_cours = False

    End Sub

    ''' <summary>
    ''' Garde la valeur de la cellule avant la modification de l'utilisateur (str_BD1_value_save_temp),
    ''' lue ensuite par CellValueChanged.
    ''' </summary>
    Private Sub DataGridView_DWG2_CellValidating(sender As Object, e As DataGridViewCellValidatingEventArgs) Handles DataGridView_DWG2.CellValidating
        ' Image columns are left out, so the saved value only ever comes from non-image cells.
        If DataGridView_DWG2.Columns(e.ColumnIndex).CellType.FullName <> "System.Windows.Forms.DataGridViewImageCell" Then
            str_BD1_value_save_temp = DataGridView_DWG2(e.ColumnIndex, e.RowIndex).Value()
        End If
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts for DWG2. RefreshEdit runs first and replaces an uncommitted edit with
    ''' the cell's stored value, so each shortcut acts on committed values. On Error Resume Next
    ''' lets a failing clipboard or grid call fall through to the next statement.
    ''' </summary>
    Private Sub DataGridView_Verifications_KeyDown(sender As Object, e As KeyEventArgs) Handles DataGridView_DWG2.KeyDown
        On Error Resume Next
        DataGridView_DWG2.RefreshEdit()
        If e.Control AndAlso e.KeyCode = Keys.C Then
            ' Copy content of all selected cells to clipboard.
            Using Class_Outils As New Class_Outils
                Class_Outils.Copier_Datagridview(DataGridView_DWG2, nbre_de_copie_BD1, liste_copier_BD1)
                ' Handled is set to True to indicate that this current event
                ' does not need to be processed further by a control.
                e.Handled = True

                ' SuppressKeyPress is set to True to prevent the Beep sound.
                e.SuppressKeyPress = True
            End Using

        ElseIf e.Control AndAlso e.KeyCode = Keys.V Then
            ' Paste content of clipboard to all selected cells.
            Using Class_Outils As New Class_Outils
                ' During the paste, each changed cell raises CellValueChanged. The per-cell
                ' write-through still runs, but the comparison it calls returns at once because of
                ' this flag. One full comparison follows after the flag is cleared.
                bool_annuler_verification = True
                Class_Outils.Coller_Datagridview(DataGridView_DWG2, nbre_de_copie_BD1, liste_copier_BD1, Nothing)
                bool_annuler_verification = False
                Vérifier_Deux_datagridview(DataGridView_DWG1,
                                       DataGridView_DWG2,
                               STR_VAR_Name_Colonne_REPERE_DWG1,
                               STR_VAR_Name_Colonne_REPERE_DWG2,
                               -1,
                               "Column_attributs_DWG1",
                               "Column_attributs_DWG2")

                ' Handled is set to True to indicate that this current event 
                ' does not need to be processed further by a control.
                e.Handled = True

                ' SuppressKeyPress is set to True to prevent the Beep sound.
                e.SuppressKeyPress = True
            End Using

        ElseIf e.Control AndAlso e.KeyCode = Keys.X Then
            ' Copy content of all selected cells to clipboard.
            Dim Class_Outils As New Class_Outils
            ' Cut copies the selection into the buffer and then empties those cells under the same
            ' flag, followed by one full comparison.
            bool_annuler_verification = True
            Class_Outils.Copier_Datagridview(DataGridView_DWG2, nbre_de_copie_BD1, liste_copier_BD1)
            Class_Outils.Suppresion_valeur_cellule_Datagridview(DataGridView_DWG2)
            bool_annuler_verification = False
            Vérifier_Deux_datagridview(DataGridView_DWG1,
                                       DataGridView_DWG2,
                               STR_VAR_Name_Colonne_REPERE_DWG1,
                               STR_VAR_Name_Colonne_REPERE_DWG2,
                               -1,
                               "Column_attributs_DWG1",
                               "Column_attributs_DWG2")
            ' Handled is set to True to indicate that this current event
            ' does not need to be processed further by a control.
            e.Handled = True

            ' SuppressKeyPress is set to True to prevent the Beep sound.
            e.SuppressKeyPress = True

        ElseIf e.Control AndAlso e.KeyCode = Keys.A Then

            DataGridView_DWG2.SelectAll()

            ' Handled is set to True to indicate that this current event
            ' does not need to be processed further by a control.
            e.Handled = True

            ' SuppressKeyPress is set to True to prevent the Beep sound.
            e.SuppressKeyPress = True

        ElseIf e.KeyCode = Keys.Delete Then


            ' Delete follows the same pattern: the flag is held while cells or rows change, then
            ' one full comparison runs.
            bool_annuler_verification = True

            ' In a row selection mode, whole rows are removed, and the new-row placeholder is
            ' skipped; in any other mode, only the selected cells are emptied.
            If DataGridView_DWG2.SelectionMode = DataGridViewSelectionMode.FullRowSelect OrElse DataGridView_DWG2.SelectionMode = DataGridViewSelectionMode.RowHeaderSelect Then

                ' Itération à l'envers pour éviter les problèmes d'index
                For i As Integer = DataGridView_DWG2.SelectedRows.Count - 1 To 0 Step -1
                    Dim row As DataGridViewRow = DataGridView_DWG2.SelectedRows(i)
                    If Not row.IsNewRow Then
                        DataGridView_DWG2.Rows.Remove(row)
                    End If
                Next

            Else
                Dim Class_Outils As New Class_Outils
                Class_Outils.Suppresion_valeur_cellule_Datagridview(DataGridView_DWG2)
            End If


            bool_annuler_verification = False


            Vérifier_Deux_datagridview(DataGridView_DWG1,
                                        DataGridView_DWG2,
                               STR_VAR_Name_Colonne_REPERE_DWG1,
                               STR_VAR_Name_Colonne_REPERE_DWG2,
                               -1,
                               "Column_attributs_DWG1",
                               "Column_attributs_DWG2")

            ' Handled is set to True to indicate that this current event
            ' does not need to be processed further by a control.
            e.Handled = True

            ' SuppressKeyPress is set to True to prevent the Beep sound.
            e.SuppressKeyPress = True
        Else


        End If
    End Sub

    Private Sub ToolStripButton_supp_lignes_sans_erreurs_DWG2_Click(sender As Object, e As EventArgs) Handles ToolStripButton_supp_lignes_sans_erreurs_DWG2.Click

        ' Both grids lose their rows through Supprimer_lignes_sans_erreurs_DWG while
        ' bool_modification_fichier_dwg_en_cours is True. The grids are then realigned by
        ' Repérerer_deux_datagridivew_pour_synchronisation, with Nothing as its fifth argument and
        ' the usual mapping column names.
        bool_modification_fichier_dwg_en_cours = True
        Supprimer_lignes_sans_erreurs_DWG(DataGridView_DWG1)
        Supprimer_lignes_sans_erreurs_DWG(DataGridView_DWG2)

        bool_modification_fichier_dwg_en_cours = False
        Repérerer_deux_datagridivew_pour_synchronisation(DataGridView_DWG1, DataGridView_DWG2, STR_VAR_Name_Colonne_REPERE_DWG1, STR_VAR_Name_Colonne_REPERE_DWG2, Nothing, "Column_attributs_DWG1", "Column_attributs_DWG2")


    End Sub

    Private Sub ToolStripButton_supp_lignes_intouvabls_DW2_Click(sender As Object, e As EventArgs)


        ' Same pattern using Supprimer_lignes_Introuvables_DWG on both grids, followed by
        ' Synchronisation_des_deux_datagridview.
        bool_modification_fichier_dwg_en_cours = True
        Supprimer_lignes_Introuvables_DWG(DataGridView_DWG1)
        Supprimer_lignes_Introuvables_DWG(DataGridView_DWG2)

        bool_modification_fichier_dwg_en_cours = False
        Synchronisation_des_deux_datagridview(DataGridView_DWG1, DataGridView_DWG2)


    End Sub

    ''' <summary>
    ''' Imports the error cells of DWG1, with DWG2 as the model, while the comparison is suspended.
    ''' Importer_ensemble_erreur already ends with a full comparison, and this handler runs another
    ''' one when DWG_TEMP has a filename.
    ''' </summary>
    Private Sub ToolStripButton_impoort_all_erreur_DWG2_Click(sender As Object, e As EventArgs) Handles ToolStripButton_impoort_all_erreur_DWG2.Click
        bool_annuler_verification = True
        Importer_ensemble_erreur(DataGridView_DWG1, DataGridView_DWG2)
        bool_annuler_verification = False

        If DWG_TEMP = Nothing Then
        Else
            ' Without a drawing filename, the handler stops after the import.
            If DWG_TEMP.Filename = "" Then Exit Sub
            bool_annuler_verification = False
            Vérifier_Deux_datagridview(DataGridView_DWG1,
                                       DataGridView_DWG2,
                               STR_VAR_Name_Colonne_REPERE_DWG1,
                               STR_VAR_Name_Colonne_REPERE_DWG2,
                               -1,
                               "Column_attributs_DWG1",
                               "Column_attributs_DWG2")

        End If
    End Sub

    ''' <summary>
    ''' Scans every cell of My_DataGridView_A_modifier, column by column. For each LightSalmon cell,
    ''' it makes that cell the only selected one and calls Transfere_info_entre_fichier with the
    ''' model grid. It depends on the colours left by an earlier Vérifier_Deux_datagridview run.
    ''' </summary>
    Private Sub Importer_ensemble_erreur(My_DataGridView_A_modifier As DataGridView, My_DataGridView_Model As DataGridView)

        ' The flag keeps transfers, which change cell values, from rerunning the comparison
        ' mid-scan. Otherwise the recolouring would change which cells are LightSalmon while the
        ' loop is still reading them.
        bool_annuler_verification = True

        ' On Cancel nothing is transferred, but the flag is still cleared and the comparison below
        ' still runs.
        If MsgBox(Lang.R("Confirmer l'importation des erreurs ?"), vbOKCancel, "DRANERO-AppliCAD") = MsgBoxResult.Ok Then
            For column = 0 To My_DataGridView_A_modifier.Columns.Count - 1
                For row = 0 To My_DataGridView_A_modifier.Rows.Count - 1
                    If My_DataGridView_A_modifier.Item(column, row).Style.BackColor = Color.LightSalmon Then
                        My_DataGridView_A_modifier.ClearSelection()
                        ' Clearing the selection first means each call sees exactly one selected
                        ' cell.
                        My_DataGridView_A_modifier.Item(column, row).Selected = True
                        Transfere_info_entre_fichier(My_DataGridView_A_modifier, My_DataGridView_Model, False)
                    End If
                Next
            Next
        End If
        bool_annuler_verification = False

        ' One full comparison recolours both grids after all transfers are done.
        Vérifier_Deux_datagridview(DataGridView_DWG1,
                                   DataGridView_DWG2,
                           STR_VAR_Name_Colonne_REPERE_DWG1,
                           STR_VAR_Name_Colonne_REPERE_DWG2,
                           -1,
                           "Column_attributs_DWG1",
                           "Column_attributs_DWG2")


    End Sub


End Class
