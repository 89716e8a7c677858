''' <summary>
''' Commandes "outils" du Mapping (Class_Liste_Plugins_CHATGPT) : chacune lance une opération de
''' Class_DRANERO_Teigha sur le DWG ouvert (Form_Plugins_CAD_V2.DWG1) et l'indique dans le journal.
''' La fenêtre principale sauvegarde ensuite le DWG selon le mode de sauvegarde choisi.
''' </summary>
Public Class Class_Plugins_Divers

    ''' <summary>
    ''' Lance l'opération sur DWG1 puis l'écrit dans le journal. Sans DWG ouvert, rien n'est fait.
    ''' </summary>
    Private Shared Sub Traiter_DWG1(ByVal Str_traitement As String, ByVal Operation As Action(Of Class_DRANERO_Teigha))
        ' The check comes before any Class_DRANERO_Teigha is created, so with no DWG open the
        ' operation is never called and only the red message, carrying the command's label,
        ' reaches the journal.
        If Form_Plugins_CAD_V2.DWG1 Is Nothing Then
            Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Aucun fichier DWG ouvert : ") & Str_traitement, Form_Plugins_CAD_V2.Type_Couleur_texte.Rouge)
            Exit Sub
        End If
        ' The Using block disposes the helper even when the operation throws; the exception then
        ' leaves this sub before the green message, so nothing is reported as done.
        Using DRANERO_teigha As New Class_DRANERO_Teigha
            Operation(DRANERO_teigha)
        End Using
        ' This is written as soon as the operation returns, whatever it did inside, so a command
        ' whose dialog was cancelled still logs "Traitement effectué".
        Form_Plugins_CAD_V2.Maj_texte_information_logiciel(Lang.R("Traitement effectué : ") & Str_traitement, Form_Plugins_CAD_V2.Type_Couleur_texte.Vert)
    End Sub

    ''' <summary>
    ''' Ajoute un attribut (nom demandé avec Dialog_Texte) aux blocs cochés dans Dialog_Choix.
    ''' </summary>
    Private Shared Sub Inserer_attributs(ByVal bool_synchronisation As Boolean)
        ' Both dialogs are built inside the operation, so neither is shown when no DWG is open.
        Traiter_DWG1(Lang.R("Insertion des attributs dans les blocs"),
                     Sub(DRANERO_teigha)
                         Using f_texte As New Dialog_Texte
                             ' Exit Sub here leaves only the lambda, not Inserer_attributs;
                             ' Traiter_DWG1 then carries on and writes its success message with no
                             ' attribute inserted.
                             If f_texte.ShowDialog <> DialogResult.OK Then Exit Sub
                             Using f_choix As New Dialog_Choix(Lang.R("Merci de cocher les blocs dans lesquels insérer l'attribut : ") & f_texte.TextBox_Texte_utilisateur.Text)
                                 ' The checklist is filled from DWG1 before the dialog is shown,
                                 ' so the user picks among that drawing's blocks; the True
                                 ' argument is passed on as it stands.
                                 DRANERO_teigha.Liste_Blocks_BD_dans_Checklistbox(f_choix.CheckedListBox_liste, Form_Plugins_CAD_V2.DWG1, True)
                                 If f_choix.ShowDialog <> DialogResult.OK Then Exit Sub
                                 ' The attribute name is read from Dialog_Texte after the second
                                 ' dialog closes, which works because f_texte is still inside its
                                 ' own Using; the sync flag comes unchanged from the Executer that
                                 ' called.
                                 DRANERO_teigha.Inserer_attributs_DRANERO_dans_blocs(Form_Plugins_CAD_V2.DWG1, f_texte.TextBox_Texte_utilisateur.Text, f_choix.CheckedListBox_liste.CheckedItems, bool_synchronisation)
                             End Using
                         End Using
                     End Sub)
    End Sub

    ''' <summary>
    ''' Supprimer_les_elements_solid_espace_objet below calls the same method with the same label,
    ''' so both commands do the same thing.
    ''' </summary>
    Public Class Supprimer_les_elements_solid_dans_blocs
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Suppression des éléments SOLID"), Sub(T) T.Bloc_supprimer_SOLID_Dans_BLOCS_ESPACE_MODEL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Mise_a_jour_couleur_elements_bloc_en_ByBlock
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Couleur des éléments des blocs en DuBloc"), Sub(T) T.Bloc_forcer_couleur_ByBlock(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Verifier_blocs_superposes_espace_objet
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Vérification des blocs superposés"), Sub(T) T.Verifier_blocs_superposes_ESPACE_MODEL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Deplacer_elements_bloc_sur_calque_0
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Éléments des blocs sur le calque 0"), Sub(T) T.Bloc_deplacer_elements_sur_calque_0(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    ''' <summary>
    ''' Has no Executer method, so it runs no operation here.
    ''' </summary>
    Public Class Transformer_les_goupes_en_bloc
    End Class

    Public Class Mise_a_jour_cotations_couleur_ByBlock
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Couleur des cotations en DuBloc"), Sub(T) T.Cotations_forcer_couleur_ByBlock(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Rechercher_remplacer_valeurs_attributs_DWG_en_attente
        Public Sub Executer()
            ' Cancelling Dialog_rechercher_remplacer replaces nothing, yet the green message is
            ' still written.
            Traiter_DWG1(Lang.R("Rechercher et remplacer les valeurs"),
                         Sub(T)
                             Using f As New Dialog_rechercher_remplacer
                                 If f.ShowDialog = DialogResult.OK Then T.Rechercher_et_remplacer_valeurs_attributs_DWG_en_attente(f.TextBox_Texte_rechercher.Text, f.TextBox_Texte_remplacer.Text, Form_Plugins_CAD_V2.DWG1)
                             End Using
                         End Sub)
        End Sub
    End Class

    Public Class Mise_a_jour_styles_textes_en_ARIAL
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Styles de texte en Arial"), Sub(T) T.Mise_a_jour_styles_textes_ARIAL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Modifier_version_DWG_en_2013
        Public Sub Executer()
            ' The 2013, 2010 and 2007 commands differ only in which Sauvegarder method they call
            ' on DWG1.
            Traiter_DWG1(Lang.R("Enregistrement en version 2013"), Sub(T) T.Sauvegarder_DWG_en_version_2013(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Modifier_version_DWG_en_2007
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Enregistrement en version 2007"), Sub(T) T.Sauvegarder_DWG_en_version_2007(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Exporter_DWG_en_DXF
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Export DXF"), Sub(T) T.Sauvegarder_DWG_en_DXF(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Modifier_version_DWG_en_2010
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Enregistrement en version 2010"), Sub(T) T.Sauvegarder_DWG_en_version_2010(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    ''' <summary>
    ''' Has no Executer method, so it runs no operation here.
    ''' </summary>
    Public Class Modifier_XREF_en_gris
    End Class

    Public Class Supprimer_les_elements_solid_espace_objet
        Public Sub Executer()
            ' Same call and label as Supprimer_les_elements_solid_dans_blocs.
            Traiter_DWG1(Lang.R("Suppression des éléments SOLID"), Sub(T) T.Bloc_supprimer_SOLID_Dans_BLOCS_ESPACE_MODEL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Insertion_attributs_dans_blocs
        Public Sub Executer()
            ' The two insertion commands differ only by the flag that Inserer_attributs hands on
            ' as the last argument of Inserer_attributs_DRANERO_dans_blocs.
            Inserer_attributs(False)
        End Sub
    End Class

    Public Class Insertion_attributs_dans_blocs_avec_synchronistation_des_attributs
        Public Sub Executer()
            Inserer_attributs(True)
        End Sub
    End Class

    Public Class Mise_a_jour_couleur_elements_bloc_en_ByBlock_sauf_hachures
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Couleur des éléments des blocs en DuBloc sauf hachures"), Sub(T) T.Bloc_forcer_couleur_ByBlock_sauf_hachures(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Accelerer_DWG_COMPLET
        Public Sub Executer()
            ' All three steps share one helper instance and a single journal line; they run in
            ' this fixed order.
            Traiter_DWG1(Lang.R("Accélérer le DWG"),
                         Sub(T)
                             ' If one step throws, the steps after it are skipped and no success
                             ' line is written, though earlier steps have already acted on DWG1.
                             T.Accelerer_DWG_Elements_non_visible(Form_Plugins_CAD_V2.DWG1)
                             T.Accelerer_DWG_Hachure(Form_Plugins_CAD_V2.DWG1)
                             T.Accelerer_DWG_3D_a_2D(Form_Plugins_CAD_V2.DWG1)
                         End Sub)
        End Sub
    End Class

    Public Class Exploser_blocs_anonymes
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Explosion des blocs anonymes"), Sub(T) T.Exploser_blocs_anonymes_et_speciaux(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Couleur_DuBloc_et_Hachure_Jaune
        Public Sub Executer()
            ' Hatches and the other block elements are handled in one call instead of two separate
            ' commands.
            Traiter_DWG1(Lang.R("Hachures en jaune et autres éléments en DuBloc"), Sub(T) T.Bloc_hachures_en_jaune_et_autres_elements_en_du_bloc(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Supprimer_all_points
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Suppression des points"), Sub(T) T.Supprimer_POINTS_Dans_ModelEtBlocs(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Supprimer_elements_NETTOYER_DANS_BLOCS
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Nettoyage des blocs"), Sub(T) T.Bloc_supprimer_NETTOYER_Dans_BLOCS(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Supprimer_elements_NETTOYER_ESPACE_MODEL
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Nettoyage de l'espace objet"), Sub(T) T.Bloc_supprimer_NETTOYER_Dans_ESPACE_MODEL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Modifier_epaisseur_elements_en_layer
        Public Sub Executer()
            ' Like every command here, it passes the shared DWG1 and not a copy it opened itself,
            ' so the change lands in the drawing the main window later saves.
            Traiter_DWG1(Lang.R("Épaisseurs des éléments DuCalque"), Sub(T) T.Dessin_Passer_Tout_En_Epaisseur_Du_Calque(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

    Public Class Exploser_tous_les_blocs
        Public Sub Executer()
            Traiter_DWG1(Lang.R("Explosion des blocs"), Sub(T) T.Bloc_Exploser_Dans_ESPACE_MODEL(Form_Plugins_CAD_V2.DWG1))
        End Sub
    End Class

End Class
