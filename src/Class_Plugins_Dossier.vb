' Les commandes "Dossier" de la liste des plugins (Class_Liste_Plugins_CHATGPT.Mapping).
' FORM_DOSSIER_DWG ouvre la fenêtre Form_Dossier sur le DWG en cours ; FORM_CHANGER_INDICE porte le passage à l'indice
' suivant appelé par Form_Dossier (bouton "Passer à l'indice suivant"). Rien dans le code ne dit ce que font les autres :
' elles n'ont pas de méthode Executer, la fenêtre principale le signale dans le journal quand on les lance.
Namespace Class_Plugins_Dossier

    ''' <summary>
    ''' Ouvre la fenêtre Dossier (Form_Dossier) sur le DWG en cours (Form_Plugins_CAD_V2.DWG1).
    ''' </summary>
    Public Class FORM_DOSSIER_DWG
        Public Sub Executer()
            If Form_Plugins_CAD_V2.DWG1 Is Nothing Then
                Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Merci d'ouvrir un fichier DWG"), Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
                Exit Sub
            End If

            ' Load_info importe les cartouches dans les deux grilles sans les vider : elles doivent être vides avant
            Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Columns.Clear()
            Form_Plugins_CAD_V2.DataGridView_DWG_BD1.Rows.Clear()
            Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Columns.Clear()
            Form_Plugins_CAD_V2.DataGridView_DWG_BD2.Rows.Clear()

            Using Form_Dossier_DWG As New Form_Dossier
                ' Form_Dossier_Load traduit la fenêtre puis lance Load_info
                Form_Dossier_DWG.ShowDialog()
            End Using

            ' le journal de la fenêtre fermée n'est plus utilisé
            Form_Plugins_CAD_V2.RichTextBox_Externe = Nothing
        End Sub
    End Class

    Public Class FORM_REPERER_DOSSIER_DWG_ET_IMPRESSION
    End Class

    Public Class FORM_REPERER_DOSSIER_DWG
    End Class

    Public Class FORM_OUVRIR_MODEL_DWG
    End Class

    ''' <summary>
    ''' Passage à l'indice de révision suivant (DRANERO.Dossier.UpdateRevisionIndex), appelé par Form_Dossier.
    ''' </summary>
    Public Class FORM_CHANGER_INDICE

        ''' <summary>
        ''' Pour chaque folio de la liste : la première ligne du tableau des indices dont la date est vide reçoit la date,
        ''' la description, dessiné / vérifié / approuvé par du dialogue (et sa lettre si sa cellule indice est vide).
        ''' L'écriture passe par DataGridView_Indice (CellValueChanged → Écriture_valeurs du folio coché).
        ''' Puis l'indice du cartouche devient cette lettre (règle du dernier indice, Repérer_le_dernier_indice).
        ''' </summary>
        Public Sub Mise_a_jour_indice_traitement(My_Form_Dossier As Form_Dossier, My_Dialog_Changer_Indice As Dialog_Changer_Indice)

            Dim Liste_lettres As String = "ABCDEFGHIJKL"

            With My_Form_Dossier

                'décocher tous les folios
                For i = 0 To .CheckedListBox_Cartouches.Items.Count - 1
                    .CheckedListBox_Cartouches.SetItemChecked(i, False)
                Next

                For i2 = 0 To .CheckedListBox_Cartouches.Items.Count - 1

                    ' charger le tableau des indices du folio seul
                    .CheckedListBox_Cartouches.SetItemChecked(i2, True)
                    .Reset_valeurs()
                    .Activer_TextBox_Selon_Colonne()
                    .lecteur_des_données()

                    ' première ligne sans date = le nouvel indice
                    For j = 0 To .DataGridView_Indice.RowCount - 1
                        Dim Valeur_date_temp = .DataGridView_Indice.Item(.Column_Date.Index, j).Value
                        If Valeur_date_temp Is Nothing OrElse Valeur_date_temp.ToString.Trim = "" Then

                            Dim Valeur_indice_temp = .DataGridView_Indice.Item(.Column_Indice.Index, j).Value
                            If (Valeur_indice_temp Is Nothing OrElse Valeur_indice_temp.ToString.Trim = "") And j < Liste_lettres.Length Then
                                Ecrire_cellule(.DataGridView_Indice.Item(.Column_Indice.Index, j), Liste_lettres.Substring(j, 1))
                            End If
                            Ecrire_cellule(.DataGridView_Indice.Item(.Column_Date.Index, j), My_Dialog_Changer_Indice.TextBox_Date.Text)
                            Ecrire_cellule(.DataGridView_Indice.Item(.Column_Description_Indice.Index, j), My_Dialog_Changer_Indice.TextBox_Description.Text)
                            Ecrire_cellule(.DataGridView_Indice.Item(.Column_Dessiné.Index, j), My_Dialog_Changer_Indice.TextBox_Dessine.Text)
                            Ecrire_cellule(.DataGridView_Indice.Item(.Column_Verifié.Index, j), My_Dialog_Changer_Indice.TextBox_Verifie.Text)
                            Ecrire_cellule(.DataGridView_Indice.Item(.Column_Approuvé.Index, j), My_Dialog_Changer_Indice.TextBox_Approuve.Text)
                            Exit For

                        End If
                    Next

                    .CheckedListBox_Cartouches.SetItemChecked(i2, False)
                Next

                ' réactiver tous les folios, puis l'indice du cartouche = la ligne datée la plus basse
                For i = 0 To .CheckedListBox_Cartouches.Items.Count - 1
                    .CheckedListBox_Cartouches.SetItemChecked(i, True)
                Next
                .Repérer_le_dernier_indice()

            End With

            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Passage à l'indice suivant terminé"), Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)

        End Sub

        ''' <summary>
        ''' Une cellule grise (attribut absent du cartouche) n'est pas écrite.
        ''' </summary>
        Private Sub Ecrire_cellule(Cellule As DataGridViewCell, Str_valeur As String)
            If Cellule.ReadOnly = False Then
                Cellule.Value = Str_valeur
            End If
        End Sub

    End Class

End Namespace
